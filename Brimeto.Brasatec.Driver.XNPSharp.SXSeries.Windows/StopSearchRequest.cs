/*
 * Sends command 52, StopSearch, with no data: the write method emits no bytes, and the parse
 * method skips the reader and marks the message complete.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Request]
	internal class StopSearchRequest : DeviceRequest<StopSearchRequest>
	{
		public const byte CommandId = 52;

		public StopSearchRequest()
		{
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
				// Literal 52, equal to CommandId and to StopSearchResponse's Func_Id.
				return 52;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "StopSearch";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 14;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				// Zero default timeout, as for the other stop commands.
				return (TU16)0;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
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
