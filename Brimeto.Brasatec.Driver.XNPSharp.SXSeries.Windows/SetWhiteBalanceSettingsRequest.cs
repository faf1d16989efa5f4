/*
 * Builds and reads the SetWhiteBalanceSettings request, function 7 on interface 39 with a default
 * timeout of 2. The payload is a camera Sensor, a StatusCode2 white-balance mode and an RgbGain
 * block. ToBinaryStream writes them in that order and ParseBinaryStream reads them back in the
 * same order, so the two methods form one layout that must change together.
 */
using System;
using System.IO;
using System.Runtime.CompilerServices;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class SetWhiteBalanceSettingsRequest : DeviceRequest<SetWhiteBalanceSettingsRequest>
	{
		private Sensor cameraId;

		private StatusCode2 whiteBalanceMode;

		private RgbGain gain;

		public const byte FunctionCode = 7;

		public SetWhiteBalanceSettingsRequest()
		{
			this.cameraId = Sensor.None;
			// Defaults are Sensor.None, StatusCode2.Idle and a new RgbGain, which gives
			// ToBinaryStream something to write before any property is set.
			this.whiteBalanceMode = StatusCode2.Idle;
			this.gain = new RgbGain();
		}

		/// <summary>
		/// The mode parameter fills whiteBalanceMode, which is exposed as WhiteBalanceMode.
		/// </summary>
		public SetWhiteBalanceSettingsRequest(Sensor cameraId, StatusCode2 mode, RgbGain gain)
		{
			this.cameraId = cameraId;
			this.whiteBalanceMode = mode;
			this.gain = gain;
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

		public StatusCode2 WhiteBalanceMode
		{
			get
			{
				return this.whiteBalanceMode;
			}
			set
			{
				this.whiteBalanceMode = value;
			}
		}

		public RgbGain Gain
		{
			get
			{
				return this.gain;
			}
			set
			{
				this.gain = value;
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
				return "SetWhiteBalanceSettings";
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
				CalrivoSerializeRoot.WriteEnum<StatusCode2>(this.whiteBalanceMode, writer);
                // The RgbGain writes its own fields after the two enums. ParseBinaryStream unpacks
                // it with Globals.UnPack at the same point.
                this.gain.ToBinaryStream(writer);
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
				this.whiteBalanceMode = (StatusCode2)CalrivoSerializeRoot.ReadEnum<StatusCode2>(reader);
				Globals.UnPack<RgbGain>(reader, out this.gain);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception ex)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
