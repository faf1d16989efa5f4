using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Command 65 request with no payload; the current target settings come back in
    /// GetDrTarget2Response.
    /// </summary>
    [RequestAttribute]
    internal class GetDrTarget2Request : DeviceRequest<GetDrTarget2Request>
    {
        #region Variables

        /// <summary>
        /// Must match GetDrTarget2Response.CommandId so the settings reply pairs with this request.
        /// </summary>
        public const byte CommandId = 65;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public GetDrTarget2Request()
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
        /// Method Id for 'GetDrTarget2'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'GetDrTarget2'.
        /// </summary>
        public override string Func_Name
        {
          get { return "GetDrTarget2"; }
        }

        /// <summary>
        /// Interface Id for 'GetDrTarget2'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'GetDrTarget2'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          // Zero means no per-method timeout is specified, unlike the set command 64 which uses 5.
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
            // Nothing is read, so parsing always succeeds and count is not used.
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Kept for the same shape as the other messages; no read in the try can fail.
            this.Parsed = ParsedStatus.Unknown;
            throw;
          }
        }
        #endregion Methods
    }
}
