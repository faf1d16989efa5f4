/*
 * Carries the reply to GetInterleaveLevelStartOffsetRequest under the shared function id 7. The
 * start offsets are held as a TArray of MemoryWriteValue. The array writes itself in
 * ToBinaryStream, and Globals.UnPack restores it in ParseBinaryStream.
 * SetInterleaveLevelStartOffsetRequest (function id 6) uses the same field type and the same
 * serialization calls.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class GetInterleaveLevelStartOffsetResponse : DeviceResponse<GetInterleaveLevelStartOffsetResponse>
	{
		private TArray<MemoryWriteValue> startOffsets;

		public const byte FunctionCode = 7;

		public MemoryWriteValue[] StartOffsets
		{
			get
			{
				// The getter and setter convert between a plain array and the TArray wire type
				// through TArray's conversion operators.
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
				return "GetInterleaveLevelStartOffset";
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

		public GetInterleaveLevelStartOffsetResponse()
		{
			// A new TArray rather than null keeps ToBinaryStream callable before any offsets are
			// assigned.
			this.startOffsets = new TArray<MemoryWriteValue>();
		}

		public GetInterleaveLevelStartOffsetResponse(TArray<MemoryWriteValue> startOffsets)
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
				// Complete follows a successful unpack. Any failure marks the response Failed and
				// rethrows.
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
