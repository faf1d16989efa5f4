/*
 * Holds the SetExposureSettings request, function 6 on interface 39. Its payload is a camera
 * Sensor, a StatusCode1 mode, a TD32 exposure time and a TU32 gain. ParseBinaryStream fills the
 * four fields from a stream in that fixed order, and the properties let a caller set or read them
 * directly.
 */
using System;
using System.IO;
using System.Runtime.CompilerServices;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class SetExposureSettingsRequest : DeviceRequest<SetExposureSettingsRequest>
	{
		private Sensor cameraId;

		private StatusCode1 mode;

		private TD32 exposureTime;

		private TU32 gain;

		public const byte FunctionCode = 6;

		/// <summary>
		/// Defaults are Sensor.None, StatusCode1.Off and freshly constructed TD32 and TU32 values,
		/// so every field has a value before any parse.
		/// </summary>
		public SetExposureSettingsRequest()
		{
			this.cameraId = Sensor.None;
			this.mode = StatusCode1.Off;
			this.exposureTime = new TD32();
			this.gain = new TU32();
		}

		public SetExposureSettingsRequest(Sensor cameraId, StatusCode1 mode, TD32 exposureTime, TU32 gain)
		{
			this.cameraId = cameraId;
			this.mode = mode;
			this.exposureTime = exposureTime;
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

		public StatusCode1 Mode
		{
			get
			{
				return this.mode;
			}
			set
			{
				this.mode = value;
			}
		}

		public TD32 ExposureTime
		{
			get
			{
				return this.exposureTime;
			}
			set
			{
				this.exposureTime = value;
			}
		}

		public TU32 Gain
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
				return "SetExposureSettings";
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

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Field order here is the wire order: the camera, then mode, then exposure time,
				// then gain. Reordering these reads shifts every later field.
				this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
				this.mode = (StatusCode1)CalrivoSerializeRoot.ReadEnum<StatusCode1>(reader);
				Globals.UnPack<TD32>(reader, out this.exposureTime);
				Globals.UnPack<TU32>(reader, out this.gain);
				// Reached only if all four reads succeed.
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
