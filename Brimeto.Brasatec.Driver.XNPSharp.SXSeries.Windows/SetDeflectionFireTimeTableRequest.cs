/*
 * Sends a deflection fire time table to the device for one interleave level and is paired with
 * SetDeflectionFireTimeTableResponse by function id 4. The body is the level enum, written through
 * CalrivoSerializeRoot, followed by the table as a TArray of MemoryWriteValue. That is the same
 * element type GetDeflectionFireTimeTableResponse returns.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class SetDeflectionFireTimeTableRequest : DeviceRequest<SetDeflectionFireTimeTableRequest>
	{
		private InterleaveLevel interleaveLevel;

		private TArray<MemoryWriteValue> values;

		public const byte FunctionCode = 4;

		/// <summary>
		/// Selects which interleave level the table in Values applies to.
		/// </summary>
		public InterleaveLevel InterleaveLevel
		{
			get
			{
				return this.interleaveLevel;
			}
			set
			{
				this.interleaveLevel = value;
			}
		}

		public MemoryWriteValue[] Values
		{
			get
			{
				return (MemoryWriteValue[])this.values;
			}
			set
			{
				this.values = (TArray<MemoryWriteValue>)value;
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
				return "SetDeflectionFireTimeTable";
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

		public SetDeflectionFireTimeTableRequest()
		{
			// Literal 0 converts to any enum, so the default level is the enum's zero value. The
			// table starts as a new TArray instead of null, so serialization has an instance to
			// call.
			this.interleaveLevel = 0;
			this.values = new TArray<MemoryWriteValue>();
		}

		public SetDeflectionFireTimeTableRequest(InterleaveLevel interleaveLevel, TArray<MemoryWriteValue> values)
		{
			this.interleaveLevel = interleaveLevel;
			this.values = values;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The level is written before the table, so the byte layout is the enum followed
				// by the array.
				CalrivoSerializeRoot.WriteEnum<InterleaveLevel>(this.interleaveLevel, writer);
				this.values.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}
	}
}
