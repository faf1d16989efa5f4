/*
 * Builds the request with function code 4 on interface 53 that carries only a sensor selection,
 * serialized as a single enum by ToBinaryStream and read back the same way by ParseBinaryStream.
 * Func_Name, IsInternal and DefaultTimeOut report fixed values, and the timeout is 10.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class CaptureImageMatchingTemplate2Request : DeviceRequest<CaptureImageMatchingTemplate2Request>
	{
		private Sensor cameraId;

		public const byte RequestCode = 4;

		public Sensor CameraId
		{
			get
			{
				return cameraId;
			}
			set
			{
				cameraId = value;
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
				return RequestCode;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "CaptureImageMatchingTemplate2";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 53;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return (TU16)10;
			}
		}

		/// <summary>
		/// Built without an argument, the request targets Sensor.None.
		/// </summary>
		public CaptureImageMatchingTemplate2Request()
		{
			cameraId = Sensor.None;
		}

		public CaptureImageMatchingTemplate2Request(Sensor cameraId)
		{
			this.cameraId = cameraId;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The sensor enum is the whole payload, and ParseBinaryStream reads exactly this
				// one value, so both sides must change together.
				CalrivoSerializeRoot.WriteEnum<Sensor>(cameraId, writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
				// Complete is set only after the enum is read; a read failure sets Failed below,
				// and the exception still reaches the caller.
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
