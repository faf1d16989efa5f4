/*
 * Describes the reply to function 5 on interface 53 to the DeviceResponse base through fixed
 * overrides that repeat GetImageMatchingTemplateAngles2Request's id, name and interface. Its
 * default timeout is 0, not the 10 used by the first angles request and response.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// Response to GetImageMatchingTemplateAngles2. It has no payload, so parsing only sets the
	/// status.
	/// </summary>
	[Response]
	internal class GetImageMatchingTemplateAngles2Response : DeviceResponse<GetImageMatchingTemplateAngles2Response>
	{
		public const byte ResponseCode = 5;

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
				return "GetImageMatchingTemplateAngles2";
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
				return (TU16)0;
			}
		}

		public GetImageMatchingTemplateAngles2Response()
		{
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// The reader is not touched, so the count bytes stay unconsumed. Only the Parsed status
		/// changes, to Complete.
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
