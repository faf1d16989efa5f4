/*
 * Answers command 51 with an empty payload: ToBinaryStream writes nothing, and ParseBinaryStream
 * ignores the reader and count and sets Parsed to Complete. The width and height travel only in
 * the request.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Response]
	internal class StartSearchRelativeResponse : DeviceResponse<StartSearchRelativeResponse>
	{
		public const byte CommandId = 51;

		public StartSearchRelativeResponse()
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
				// Literal 51, matching CommandId and the request's Func_Id.
				return 51;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "StartSearchRelative";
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
		/// A nonzero count is accepted without reading those bytes.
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
