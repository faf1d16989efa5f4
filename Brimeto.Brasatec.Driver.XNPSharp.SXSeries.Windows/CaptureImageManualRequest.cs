/*
 * Carries the parameters of a manual image capture (sensor, sync timestamp, exposure, gain and
 * white balance) and turns them into bytes and back. ToBinaryStream writes the five fields in a
 * fixed order, and ParseBinaryStream reads them in that same order, so the field sequence is the
 * wire layout. Changing one side without the other misaligns every later field. The message
 * identifies itself with Func_Id 1 on interface 0x1B, the same pair CaptureImageManualResponse
 * reports, and the base class's Parsed flag records whether a read finished.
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
	internal class CaptureImageManualRequest : DeviceRequest<CaptureImageManualRequest>
	{
		/// <summary>
		/// The sensor goes through the CalrivoSerializeRoot enum helpers, while the other four
		/// fields serialize themselves.
		/// </summary>
		private Sensor cameraId;
		private TSyncTime timestamp;
		private TD32 exposure;
		private TU32 gain;
		private RgbColor whiteBalance;
		/// <summary>
		/// Returned by Func_Id. CaptureImageManualResponse declares the same value.
		/// </summary>
		public const byte CaptureFuncId = 1;
		/// <summary>
		/// Every field gets a new instance or a named enum value, so a default-built request can be
		/// serialized straight away.
		/// </summary>
		public CaptureImageManualRequest()
		{
			cameraId = Sensor.None;
			timestamp = new TSyncTime();
			exposure = new TD32(1f);
			gain = new TU32(100);
			whiteBalance = new RgbColor();
		}

		/// <summary>
		/// Stores the given objects as they are, with no checks; ToBinaryStream later writes
		/// whatever was passed here.
		/// </summary>
		public CaptureImageManualRequest(Sensor cameraId, TSyncTime timeStamp, TD32 exposure, TU32 gain, RgbColor whiteBalance)
		{
			this.cameraId = cameraId;
			this.timestamp = timeStamp;
			this.exposure = exposure;
			this.gain = gain;
			this.whiteBalance = whiteBalance;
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

		public TSyncTime Timestamp
		{
			get
			{
				return timestamp;
			}
			set
			{
				timestamp = value;
			}
		}

		public TD32 Exposure
		{
			get
			{
				return exposure;
			}
			set
			{
				exposure = value;
			}
		}

		public TU32 Gain
		{
			get
			{
				return gain;
			}
			set
			{
				gain = value;
			}
		}

		public RgbColor WhiteBalance
		{
			get
			{
				return whiteBalance;
			}
			set
			{
				whiteBalance = value;
			}
		}

		public override byte Func_Id
		{
			get
			{
				return CaptureFuncId;
			}
		}

		/// <summary>
		/// Capture reports 60 here, where the StartVideo messages report 10.
		/// </summary>
		public override Brimeto.Types.TU16 DefaultTimeOut
		{
			get
			{
				return (TU16)60;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				///Write all members
				/// CameraId
				CalrivoSerializeRoot.WriteEnum<Sensor>(cameraId, writer);

				/// TimeStamp
				timestamp.ToBinaryStream(writer);

				/// Exposure
				exposure.ToBinaryStream(writer);

				/// Gain
				gain.ToBinaryStream(writer);

				/// WhiteBalance
				whiteBalance.ToBinaryStream(writer);

			}
			catch (Exception ex)
			{
				throw;
			}
		}

		/// <summary>
		/// Each UnPack replaces its field through the out parameter, so if a later step throws, the
		/// fields read before it already hold the new values.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				///Read all members
				/// CameraId
				cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);

				/// TimeStamp
				Globals.UnPack<TSyncTime>(reader, out timestamp);

				/// Exposure
				Globals.UnPack<TD32>(reader, out exposure);

				/// Gain
				Globals.UnPack<TU32>(reader, out gain);

				/// WhiteBalance
				Globals.UnPack<RgbColor>(reader, out whiteBalance);

				// Reached only when all five fields were read without an exception.
				Parsed = ParsedStatus.Complete;

				return;
			}
			catch (Exception ex)
			{
				// Marks the message failed before rethrowing; the bare throw keeps the original
				// stack trace.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "CaptureImageManual";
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
