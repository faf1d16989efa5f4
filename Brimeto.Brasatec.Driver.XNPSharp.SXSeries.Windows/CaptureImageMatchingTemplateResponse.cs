/*
 * Represents the reply with response code 1 on interface 53, which has no payload: ToBinaryStream
 * writes nothing and ParseBinaryStream reads nothing. Receiving it only marks the inherited Parsed
 * status as complete, so its arrival is itself the result.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class CaptureImageMatchingTemplateResponse : DeviceResponse<CaptureImageMatchingTemplateResponse>
	{
		public const byte ResponseCode = 1;

		[System.ComponentModel.DefaultValue(false)]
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
				return ResponseCode;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "CaptureImageMatchingTemplate";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 53;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return (TU16)10;
			}
		}

		public CaptureImageMatchingTemplateResponse()
		{
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// Nothing is read from the reader, so the stream position is unchanged after parsing.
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
