/*
 * Sends command 53, StopScan, with an empty payload: ToBinaryStream writes nothing, and
 * ParseBinaryStream reads nothing and marks the message complete.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Request]
	internal class StopScanRequest : DeviceRequest<StopScanRequest>
	{
		public const byte CommandId = 53;

		public StopScanRequest()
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
				// Literal 53, equal to CommandId and to StopScanResponse's Func_Id.
				return 53;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "StopScan";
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
		/// Neither the reader nor count is touched; the only work is setting Parsed.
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
