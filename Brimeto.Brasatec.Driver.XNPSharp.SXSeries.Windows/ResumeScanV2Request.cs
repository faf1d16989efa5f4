using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Command 63 request with an empty payload; the resumed scan's header file name comes back in
    /// the response.
    /// </summary>
    [RequestAttribute]
    internal class ResumeScanV2Request : DeviceRequest<ResumeScanV2Request>
    {
        #region Variables

        /// <summary>
        /// Must equal ResumeScanV2Response.CommandId so the name-carrying reply is paired with this
        /// request.
        /// </summary>
        public const byte CommandId = 63;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public ResumeScanV2Request()
        {
        }

        #endregion Constructor

        #region Properties
        #endregion Properties

        #region Methods
        /// <summary>
        /// Implements the IsInternal function
        /// </summary>
        [DefaultValueAttribute(false)]
        public override System.Boolean IsInternal
        {
          get { return false; }
        }

        /// <summary>
        /// Method Id for 'ResumeScanV2'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'ResumeScanV2'.
        /// </summary>
        public override string Func_Name
        {
          get { return "ResumeScanV2"; }
        }

        /// <summary>
        /// Interface Id for 'ResumeScanV2'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'ResumeScanV2'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          // Zero means no per-method timeout is specified for resuming a scan.
          get { return 0; }
        }

        /// <summary>
        /// Implements the ToBinaryStream function
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Implements the ParseBinaryStream function
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
          try
          {
            // The request carries no fields, so parsing reads nothing and always succeeds
            // regardless of count.
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Kept for the same shape as the other messages; nothing in the try body can fail
            // here.
            this.Parsed = ParsedStatus.Unknown;
            throw;
          }
        }
        #endregion Methods
    }
}
