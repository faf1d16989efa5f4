/*
 * Represents the empty StopBounce reply on interface 26, function code 2: nothing is written,
 * nothing is read, and parsing only sets Parsed to Complete. Func_Id, Func_InterfaceId and the
 * zero DefaultTimeOut mirror StopBounceRequest.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.ComponentModel;
using System.IO;

namespace DeviceMessages
{
    [ResponseAttribute()]
	class StopBounceResponse  : DeviceResponse<StopBounceResponse>
	{

		#region CTor
		public StopBounceResponse()
		{
		}
		#endregion
		#region DeviceResponseHeaderBase-overrides

		[DefaultValue(false)]
		public override bool IsInternal					{ get { return false; } }

		public override byte Func_Id					{ get { return StopBounceCode; } }

		public override string Func_Name			    { get { return "StopBounce"; } }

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
		/// Takes no bytes from the reader, so parsing succeeds whatever count is passed.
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

		public const byte StopBounceCode = 2;
	}
}
