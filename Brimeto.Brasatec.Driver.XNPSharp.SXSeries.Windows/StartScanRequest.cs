/*
 * Starts a scan at a given TSyncTime and is paired by function id 1 with StartScanResponse. The
 * start time is the only payload. ToBinaryStream writes it through its DeviceValueType base, and
 * ParseBinaryStream restores it with Globals.UnPack.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class StartScanRequest : DeviceRequest<StartScanRequest>
	{
		private TSyncTime startTime;

		public const byte FunctionCode = 1;

		public TSyncTime StartTime
		{
			get
			{
				return this.startTime;
			}
			set
			{
				this.startTime = value;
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
				return FunctionCode;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "StartScan";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 11;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return 0;
			}
		}

		public StartScanRequest()
		{
			// A default-built request carries a new TSyncTime rather than null, so serialization
			// has a value to write.
			this.startTime = new TSyncTime();
		}

		public StartScanRequest(TSyncTime startTime)
		{
			this.startTime = startTime;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				((DeviceValueType)this.startTime).ToBinaryStream(writer);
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
				Globals.UnPack<TSyncTime>(reader, out this.startTime);
				// Parsed becomes Complete only after the time is unpacked. Failures set Failed and
				// are rethrown unchanged.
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
