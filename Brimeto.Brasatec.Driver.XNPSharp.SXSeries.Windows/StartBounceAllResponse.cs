/*
 * Holds the empty reply to StartBounceAllRequest, matched to it by interface 26 and code 3.
 * ToBinaryStream writes nothing, and ParseBinaryStream consumes no bytes before setting Parsed to
 * Complete.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.ComponentModel;
using System.IO;

namespace DeviceMessages
{
    /// <summary>
    /// Acknowledges StartBounceAll. It has no payload.
    /// </summary>
    [ResponseAttribute()]
	class StartBounceAllResponse  : DeviceResponse<StartBounceAllResponse>
	{

		#region CTor
		public StartBounceAllResponse()
		{
		}
		#endregion
		#region DeviceResponseHeaderBase-overrides

		[DefaultValue(false)]
		public override bool IsInternal					{ get { return false; } }

		/// <summary>
		/// This returns the class's own constant. Nothing ties it to the request's constant, so the
		/// two must be kept equal at 3 by hand.
		/// </summary>
		public override byte Func_Id					{ get { return StartBounceAllCode; } }

		public override string Func_Name			    { get { return "StartBounceAll"; } }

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

		/// <summary>
		/// Empty, because the reply has no body.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Neither reader nor count is touched, so the stream position is unchanged after
				// parsing.
				this.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion

		/// <summary>
		/// Must equal StartBounceAllRequest.StartBounceAllCode.
		/// </summary>
		public const byte StartBounceAllCode = 3;
	}
}
