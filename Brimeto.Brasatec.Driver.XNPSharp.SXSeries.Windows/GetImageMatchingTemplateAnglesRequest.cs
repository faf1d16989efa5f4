/*
 * Builds the request with function code 2 on interface 53 that asks for a sample count from one
 * sensor. ToBinaryStream writes the count through its own serializer, followed by the sensor enum.
 * The reported default timeout is 10, and the parameterless constructor sets an empty count and
 * Sensor.None.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class GetImageMatchingTemplateAnglesRequest : DeviceRequest<GetImageMatchingTemplateAnglesRequest>
	{
		private TU32 noSamples;

		private Sensor cameraId;

		public const byte RequestCode = 2;

		public TU32 NoSamples
		{
			get
			{
				return noSamples;
			}
			set
			{
				noSamples = value;
			}
		}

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
				return "GetImageMatchingTemplateAngles";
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

		public GetImageMatchingTemplateAnglesRequest()
		{
			noSamples = new TU32();
			cameraId = Sensor.None;
		}

		public GetImageMatchingTemplateAnglesRequest(TU32 noSamples, Sensor cameraId)
		{
			this.noSamples = noSamples;
			this.cameraId = cameraId;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The count precedes the sensor on the wire, so the receiver must read it first;
				// swapping these two calls changes the payload layout.
				noSamples.ToBinaryStream(writer);
				CalrivoSerializeRoot.WriteEnum<Sensor>(cameraId, writer);
			}
			catch (Exception)
			{
				throw;
			}
		}
	}
}
