/*
 * Writes interleave level start offsets to the device and is paired by function id 6 with
 * SetInterleaveLevelStartOffsetResponse. The offsets travel as one TArray of MemoryWriteValue,
 * serialized by the array itself and read back with Globals.UnPack.
 * GetInterleaveLevelStartOffsetResponse uses the same calls.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class SetInterleaveLevelStartOffsetRequest : DeviceRequest<SetInterleaveLevelStartOffsetRequest>
	{
		private TArray<MemoryWriteValue> startOffsets;

		public const byte FunctionCode = 6;

		public MemoryWriteValue[] StartOffsets
		{
			get
			{
				// Converts between the plain array that callers use and the TArray wire type
				// through TArray's conversions.
				return (MemoryWriteValue[])this.startOffsets;
			}
			set
			{
				this.startOffsets = (TArray<MemoryWriteValue>)value;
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
				return "SetInterleaveLevelStartOffset";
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

		public SetInterleaveLevelStartOffsetRequest()
		{
			// A new TArray instead of null lets a default-built request be serialized.
			this.startOffsets = new TArray<MemoryWriteValue>();
		}

		public SetInterleaveLevelStartOffsetRequest(TArray<MemoryWriteValue> startOffsets)
		{
			this.startOffsets = startOffsets;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				this.startOffsets.ToBinaryStream(writer);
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
				Globals.UnPack<TArray<MemoryWriteValue>>(reader, out this.startOffsets);
				// Complete follows a successful unpack. On an exception Parsed becomes Failed and
				// the error is rethrown unchanged.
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
