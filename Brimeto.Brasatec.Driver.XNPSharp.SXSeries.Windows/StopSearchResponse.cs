/*
 * Answers command 52 with an empty body, as the counterpart of StopSearchRequest: no bytes are
 * written and none are read, and parsing only records completion.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Response]
	internal class StopSearchResponse : DeviceResponse<StopSearchResponse>
	{
		public const byte CommandId = 52;

		public StopSearchResponse()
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
				// Literal 52, matching CommandId.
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
				return (TU16)0;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// The reader and count are ignored; Failed is set and the exception rethrown only if
		/// setting Parsed to Complete throws.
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
