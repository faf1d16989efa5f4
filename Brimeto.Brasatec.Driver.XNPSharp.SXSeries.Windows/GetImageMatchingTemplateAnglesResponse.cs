/*
 * Describes the reply to function 2 on interface 53 to the DeviceResponse base through fixed
 * overrides, with the same name and timeout of 10 as GetImageMatchingTemplateAnglesRequest.
 * Serializing and parsing both move no data, so a round trip carries only the message identity.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// Response to GetImageMatchingTemplateAngles, function 2. It carries no payload, so parsing
	/// only sets the status and reads no bytes.
	/// </summary>
	[Response]
	internal class GetImageMatchingTemplateAnglesResponse : DeviceResponse<GetImageMatchingTemplateAnglesResponse>
	{
		public const byte ResponseCode = 2;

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
				return "GetImageMatchingTemplateAngles";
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

		public GetImageMatchingTemplateAnglesResponse()
		{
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
				// Parsed is set to Failed before the rethrow, so the status stays recorded while
				// the caller still receives the exception.
				throw;
			}
		}
	}
}
