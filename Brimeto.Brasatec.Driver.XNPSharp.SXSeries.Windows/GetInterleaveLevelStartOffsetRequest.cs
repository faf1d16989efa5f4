/*
 * Asks the device for the interleave level start offsets and is paired by function id 7 with
 * GetInterleaveLevelStartOffsetResponse. ToBinaryStream writes nothing, so only the function and
 * interface ids identify the message.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class GetInterleaveLevelStartOffsetRequest : DeviceRequest<GetInterleaveLevelStartOffsetRequest>
	{
		public const byte FunctionCode = 7;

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

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// With no payload, nothing is read from the reader and the request is marked
				// Complete at once.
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
