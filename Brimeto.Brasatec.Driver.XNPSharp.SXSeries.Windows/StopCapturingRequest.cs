/*
 * Builds and reads the StopCapturing request, function 9 on interface 39 with a default timeout of
 * 0. Its payload is the camera Sensor alone, written and read through the CalrivoSerializeRoot
 * enum helpers.
 */
using System;
using System.IO;
using System.Runtime.CompilerServices;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class StopCapturingRequest : DeviceRequest<StopCapturingRequest>
	{
		private Sensor cameraId;

		public const byte FunctionCode = 9;

		public StopCapturingRequest()
		{
			// Sensor.None is sent if CameraId is never set.
			this.cameraId = Sensor.None;
		}

		public StopCapturingRequest(Sensor cameraId)
		{
			this.cameraId = cameraId;
		}

		public Sensor CameraId
		{
			get
			{
				return this.cameraId;
			}
			set
			{
				this.cameraId = value;
			}
		}

		[System.ComponentModel.DefaultValue(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}

		public override byte Func_Id
		{
			get
			{
				return FunctionCode;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "StopCapturing";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 39;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return 0;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The single enum is the whole payload, so ParseBinaryStream reads exactly this
				// one value back.
				CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
			}
			catch (Exception ex)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception ex)
			{
				// Failed is set before rethrowing so the state reflects the aborted read.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
