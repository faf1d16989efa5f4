/*
 * Sends a list of sweep times to the device and is paired by function id 2 with
 * StoreSweepsResponse. The list is a TArray of TimeSlot, serialized by the array itself and
 * rebuilt with Globals.UnPack. SweepTimes exposes it as a plain array.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class StoreSweepsRequest : DeviceRequest<StoreSweepsRequest>
	{
		private TArray<TimeSlot> sweepTimes;

		public const byte FunctionCode = 2;

		public TimeSlot[] SweepTimes
		{
			get
			{
				// Converts between a plain TimeSlot array and the TArray wire type through
				// TArray's conversions.
				return (TimeSlot[])this.sweepTimes;
			}
			set
			{
				this.sweepTimes = (TArray<TimeSlot>)value;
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
				return "StoreSweeps";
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

		public StoreSweepsRequest()
		{
			// A new TArray instead of null lets a default-built request be serialized.
			this.sweepTimes = new TArray<TimeSlot>();
		}

		public StoreSweepsRequest(TArray<TimeSlot> sweepTimes)
		{
			this.sweepTimes = sweepTimes;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				this.sweepTimes.ToBinaryStream(writer);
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
				Globals.UnPack<TArray<TimeSlot>>(reader, out this.sweepTimes);
				// Complete is set only after the array is unpacked. On failure Parsed becomes
				// Failed and the exception is rethrown.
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
