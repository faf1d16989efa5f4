/*
 * Carries the reply to GetDeflectionFireTimeTableRequest and shares its function id 5 and
 * interface id 11. The payload is a single TArray of MemoryWriteValue entries. ToBinaryStream
 * hands the writing to the array's own serializer, and ParseBinaryStream rebuilds the array with
 * Globals.UnPack. The Values property exposes the same data as a plain array through TArray's
 * conversions.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class GetDeflectionFireTimeTableResponse : DeviceResponse<GetDeflectionFireTimeTableResponse>
	{
		private TArray<MemoryWriteValue> values;

		public const byte FunctionCode = 5;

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
				return "GetDeflectionFireTimeTable";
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

		public GetDeflectionFireTimeTableResponse()
		{
			// Starts with a new TArray rather than null, so ToBinaryStream has an instance to call
			// on a default-built response.
			this.values = new TArray<MemoryWriteValue>();
		}

		public GetDeflectionFireTimeTableResponse(TArray<MemoryWriteValue> values)
		{
			this.values = values;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				this.values.ToBinaryStream(writer);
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
				Globals.UnPack<TArray<MemoryWriteValue>>(reader, out this.values);
				// Complete is set only after UnPack returns. On an exception the status becomes
				// Failed and the error is rethrown.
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
