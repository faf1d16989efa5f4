/*
 * Builds and reads the SetRectificationEnable request, function 11 on interface 39 with a default
 * timeout of 0. It has the same layout as the line-stretch request: one camera Sensor, then one
 * TBool flag. ToBinaryStream and ParseBinaryStream handle them in the same order.
 */
using System;
using System.IO;
using System.Runtime.CompilerServices;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class SetRectificationEnableRequest : DeviceRequest<SetRectificationEnableRequest>
	{
		private Sensor cameraId;

		private TBool enable;

		public const byte FunctionCode = 11;

		public SetRectificationEnableRequest()
		{
			this.cameraId = Sensor.None;
			// Defaults give a Sensor.None camera and a new TBool, so the message can be written
			// before any property is set.
			this.enable = new TBool();
		}

		public SetRectificationEnableRequest(Sensor cameraId, TBool enable)
		{
			this.cameraId = cameraId;
			this.enable = enable;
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

		public TBool Enable
		{
			get
			{
				return this.enable;
			}
			set
			{
				this.enable = value;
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
				return "SetRectificationEnable";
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
				// The write order, the Sensor then the flag through its DeviceValueType base, must
				// match the read order in ParseBinaryStream.
				CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
				((DeviceValueType)this.enable).ToBinaryStream(writer);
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
				Globals.UnPack<TBool>(reader, out this.enable);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception ex)
			{
				// Failed is recorded before the rethrow, so a message whose camera was read but
				// whose flag was not is still marked as failed.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
