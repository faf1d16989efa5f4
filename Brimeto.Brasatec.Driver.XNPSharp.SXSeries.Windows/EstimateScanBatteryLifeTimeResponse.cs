/*
 * Holds the answer to command 57, a single TU32 lifetime value. Parsing unpacks that one value
 * from the reader and then marks the message complete. Writing emits the same value through its
 * DeviceValueType serializer, so a written message parses back into the same field.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Response]
	internal class EstimateScanBatteryLifeTimeResponse : DeviceResponse<EstimateScanBatteryLifeTimeResponse>
	{
		private TU32 lifeTime;

		public const byte CommandId = 57;

		public EstimateScanBatteryLifeTimeResponse()
		{
			// Default instance, so LifeTime has a value before any parse.
			this.lifeTime = new TU32();
		}

		public EstimateScanBatteryLifeTimeResponse(TU32 lifeTime)
		{
			this.lifeTime = lifeTime;
		}

		public TU32 LifeTime
		{
			get
			{
				return this.lifeTime;
			}
			set
			{
				this.lifeTime = value;
			}
		}

		[DefaultValue(false)]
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
				return CommandId;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "EstimateScanBatteryLifeTime";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 14;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return (TU16)0;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				((DeviceValueType)this.lifeTime).ToBinaryStream(writer);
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
				// UnPack replaces the field through its out parameter; if it throws, Parsed is set
				// to Failed and the exception still reaches the caller.
				Globals.UnPack<TU32>(reader, out this.lifeTime);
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
