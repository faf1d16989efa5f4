/*
 * Answers command 55 with no data: ToBinaryStream leaves the writer untouched, and
 * ParseBinaryStream reads nothing and only records a completed parse.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Response]
	internal class StopPositioningResponse2 : DeviceResponse<StopPositioningResponse2>
	{
		public const byte CommandId = 55;

		public StopPositioningResponse2()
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
				// Literal 55, kept equal to CommandId.
				return 55;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "StopPositioning";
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
		/// count is not checked, so a reply with extra bytes still parses as complete and leaves
		/// those bytes in the reader.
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
