/*
 * Builds the request with function code 3 on interface 53 that names one sensor; its Func_Name
 * matches the GetRegionOfInterestSizeResponse2 reply, which shares code 3. The payload is a single
 * sensor enum, written by ToBinaryStream and read back by ParseBinaryStream, and the reported
 * default timeout is 0.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class GetRegionOfInterestSizeRequest2 : DeviceRequest<GetRegionOfInterestSizeRequest2>
	{
		private Sensor cameraId;

		public const byte RequestCode = 3;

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
				return "GetRegionOfInterestSizeInternal";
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
				return (TU16)0;
			}
		}

		/// <summary>
		/// A request built without arguments targets Sensor.None.
		/// </summary>
		public GetRegionOfInterestSizeRequest2()
		{
			cameraId = Sensor.None;
		}

		public GetRegionOfInterestSizeRequest2(Sensor cameraId)
		{
			this.cameraId = cameraId;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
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
				// Reads the same single enum that ToBinaryStream writes; Complete is set only once
				// that enum has been read, and any failure flags Failed and rethrows.
				cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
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
