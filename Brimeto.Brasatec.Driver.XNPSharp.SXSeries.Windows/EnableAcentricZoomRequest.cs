/*
 * Builds and reads the EnableAcentricZoom request, function 4 on interface 39. Its layout matches
 * the disable request except for the code and name. The payload is one Sensor value, written and
 * read through the CalrivoSerializeRoot enum helpers.
 */
using System;
using System.IO;
using System.Runtime.CompilerServices;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class EnableAcentricZoomRequest : DeviceRequest<EnableAcentricZoomRequest>
	{
		private Sensor cameraId;

		public const byte FunctionCode = 4;

		public EnableAcentricZoomRequest()
		{
			// Sensor.None is what gets sent if the caller never sets CameraId.
			this.cameraId = Sensor.None;
		}

		public EnableAcentricZoomRequest(Sensor cameraId)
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
				return "EnableAcentricZoom";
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
				return 2;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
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
				// Marks the message Failed before rethrowing, so callers that catch the exception
				// can still see that the parse did not finish.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
