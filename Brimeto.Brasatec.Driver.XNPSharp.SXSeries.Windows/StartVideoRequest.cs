/*
 * Asks for video to start on a given sensor with a zoom value, and serializes those two fields.
 * CameraId goes out first through the enum helper, then zoom through its own ToBinaryStream, and
 * ParseBinaryStream reads them back in the same order. It reports Func_Id 2 on interface 0x1B with
 * a DefaultTimeOut of 10, matching StartVideoResponse.
 */
using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.FileTransfer;
using Brimeto.Core.XnpProtocol;
using Brimeto.Core.CommonTypes;

namespace DeviceMessages
{
	[System.Obsolete()]
	[RequestAttribute()]
	internal class StartVideoRequest : DeviceRequest<StartVideoRequest>
	{
		private Sensor cameraId;
		private TU32 zoom;
		/// <summary>
		/// Returned by Func_Id. StartVideoResponse declares the same value.
		/// </summary>
		public const byte StartFuncId = 2;
		/// <summary>
		/// Zoom starts as a default-constructed TU32, with no explicit value as
		/// CaptureImageManualRequest gives its gain.
		/// </summary>
		public StartVideoRequest()
		{
			cameraId = Sensor.None;
			zoom = new TU32();
		}

		public StartVideoRequest(Sensor cameraId, TU32 zoom)
		{
			this.cameraId = cameraId;
			this.zoom = zoom;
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

		public TU32 Zoom
		{
			get
			{
				return zoom;
			}
			set
			{
				zoom = value;
			}
		}

		public override byte Func_Id
		{
			get
			{
				return StartFuncId;
			}
		}

		public override Brimeto.Types.TU16 DefaultTimeOut
		{
			get
			{
				return (TU16)10;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				///Write all members
				/// CameraId
				CalrivoSerializeRoot.WriteEnum<Sensor>(cameraId, writer);

				/// Zoom
				zoom.ToBinaryStream(writer);

			}
			catch (Exception ex)
			{
				throw;
			}
		}

		/// <summary>
		/// Parsed becomes Complete only after both fields are read; any exception sets it to Failed
		/// and is rethrown.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				///Read all members
				/// CameraId
				cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);

				/// Zoom
				Globals.UnPack<TU32>(reader, out zoom);

				Parsed = ParsedStatus.Complete;

				return;
			}
			catch (Exception ex)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "StartVideo";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 0x1B;
			}
		}
	}
}
