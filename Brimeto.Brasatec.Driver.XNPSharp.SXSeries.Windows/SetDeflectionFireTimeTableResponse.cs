/*
 * Acknowledges SetDeflectionFireTimeTableRequest, matched by function id 4 and interface id 11. It
 * has no fields, so ToBinaryStream writes nothing and ParseBinaryStream reads nothing.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class SetDeflectionFireTimeTableResponse : DeviceResponse<SetDeflectionFireTimeTableResponse>
	{
		public const byte FunctionCode = 4;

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

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// With no fields to read, a call to ParseBinaryStream marks the response Complete
				// without touching the reader.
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
