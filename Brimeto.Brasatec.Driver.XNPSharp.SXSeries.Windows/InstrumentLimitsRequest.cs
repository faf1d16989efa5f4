/*
 * Defines the request for GetInstrumentLimitsV2 (message 46 on interface 14), which has no
 * payload. Its reply is decoded by InstrumentLimitsResponse, which uses the same id.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class InstrumentLimitsRequest : DeviceRequest<InstrumentLimitsRequest>
	{
		/// <summary>
		/// Has the same value as InstrumentLimitsResponse.MessageId, and both report it through
		/// Func_Id.
		/// </summary>
		public const byte MessageId = 46;

		public InstrumentLimitsRequest()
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
				return MessageId;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "GetInstrumentLimitsV2";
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
				return 0;
			}
		}

		/// <summary>
		/// Writes nothing, because the request body is empty.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// Reads no bytes and ignores count, so the only work done is setting the parse status.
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
