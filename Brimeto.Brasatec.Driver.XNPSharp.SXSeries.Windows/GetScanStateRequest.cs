/*
 * Sends command 60 with an empty payload: ToBinaryStream writes nothing, and ParseBinaryStream
 * reads nothing, whatever count says, before marking the message complete.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Request]
	internal class GetScanStateRequest : DeviceRequest<GetScanStateRequest>
	{
		public const byte CommandId = 60;

		public GetScanStateRequest()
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
				return 60;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "GetScanState";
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
				return (TU16)0;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// The reader and count are ignored; the only effect is setting Parsed to Complete, so the
		/// Failed branch runs only if that assignment throws.
		/// </summary>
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
