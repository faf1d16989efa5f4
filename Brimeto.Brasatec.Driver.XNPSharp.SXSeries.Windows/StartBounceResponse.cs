/*
 * Represents the StartBounce reply on interface 26, function code 1, and carries no payload:
 * ToBinaryStream writes nothing, and ParseBinaryStream reads nothing before setting Parsed to
 * Complete. Its Func_Id, Func_InterfaceId and zero DefaultTimeOut match StartBounceRequest.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.ComponentModel;
using System.IO;

namespace DeviceMessages
{
    [ResponseAttribute()]
	class StartBounceResponse  : DeviceResponse<StartBounceResponse>
	{

		#region CTor
		public StartBounceResponse()
		{
		}
		#endregion
		#region DeviceResponseHeaderBase-overrides

		/// <summary>
		/// DefaultValue is only metadata for tools; the getter is what returns false.
		/// </summary>
		[DefaultValue(false)]
		public override bool IsInternal					{ get { return false; } }

		public override byte Func_Id					{ get { return StartBounceCode; } }

		public override string Func_Name			    { get { return "StartBounce"; } }

		public override byte Func_InterfaceId
		{
			get
			{
				return 26; // Interface_Id
			}
		}

        public override TU16 DefaultTimeOut {
            get
            {
                return 0x0000;
            }
        }
        #endregion
		#region methods

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// Takes no bytes from the reader, so an empty response body parses as Complete.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				this.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion

		public const byte StartBounceCode = 1;
	}
}
