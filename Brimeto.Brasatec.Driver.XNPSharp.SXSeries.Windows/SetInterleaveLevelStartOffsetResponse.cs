/*
 * Acknowledges SetInterleaveLevelStartOffsetRequest, matched by function id 6 and interface id 11.
 * It has no fields, so both serialization methods leave the stream untouched and the message is
 * identified by its ids alone.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class SetInterleaveLevelStartOffsetResponse : DeviceResponse<SetInterleaveLevelStartOffsetResponse>
	{
		public const byte FunctionCode = 6;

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

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Nothing is read, so the response is flagged Complete directly. If the setter
				// threw, Parsed would be set to Failed and the error rethrown.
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
