/*
 * Answers command 53 with no fields: nothing goes into the writer, and parsing takes nothing from
 * the reader before setting Parsed to Complete.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Response]
	internal class StopScanResponse : DeviceResponse<StopScanResponse>
	{
		public const byte CommandId = 53;

		public StopScanResponse()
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
				// Matches CommandId; the StopScan request returns the same 53.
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
		/// Any count, zero or not, gives the same Complete result.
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
