/*
 * Builds and parses the request that asks for a deflection fire time table at one interleave
 * level. Its only payload is the InterleaveLevel enum, which ToBinaryStream writes and
 * ParseBinaryStream reads back through CalrivoSerializeRoot. It shares function id 5 and interface
 * id 11 with GetDeflectionFireTimeTableResponse, which carries the table back, so a request and
 * its reply can be matched by these ids.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class GetDeflectionFireTimeTableRequest : DeviceRequest<GetDeflectionFireTimeTableRequest>
	{
		private InterleaveLevel interleaveLevel;

		public const byte FunctionCode = 5;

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

		public GetDeflectionFireTimeTableRequest()
		{
			// Literal 0 converts implicitly to any enum in C#, so a default-built request targets
			// the enum's zero value.
			this.interleaveLevel = 0;
		}

		public GetDeflectionFireTimeTableRequest(InterleaveLevel interleaveLevel)
		{
			this.interleaveLevel = interleaveLevel;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				CalrivoSerializeRoot.WriteEnum<InterleaveLevel>(this.interleaveLevel, writer);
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
				this.interleaveLevel = (InterleaveLevel)CalrivoSerializeRoot.ReadEnum<InterleaveLevel>(reader);
				// Parsed becomes Complete only after the level has been read successfully.
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// If the enum read throws, Parsed is set to Failed before the exception is
				// rethrown unchanged, so callers can check the status and still see the original
				// error.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
