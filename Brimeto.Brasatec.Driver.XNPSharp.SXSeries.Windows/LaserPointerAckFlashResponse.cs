using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Reply to command 66 with an empty payload; arrival acknowledges the flash request.
    /// </summary>
    [ResponseAttribute]
    internal class LaserPointerAckFlashResponse : DeviceResponse<LaserPointerAckFlashResponse>
    {
        #region Variables

        /// <summary>
        /// Must equal LaserPointerAckFlashRequest.CommandId for reply matching.
        /// </summary>
        public const byte CommandId = 66;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public LaserPointerAckFlashResponse()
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
        /// Method Id for 'LaserPointerAckFlash'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'LaserPointerAckFlash'.
        /// </summary>
        public override string Func_Name
        {
          get { return "LaserPointerAckFlash"; }
        }

        /// <summary>
        /// Interface Id for 'LaserPointerAckFlash'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'LaserPointerAckFlash'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          // Matches the request's timeout of 1 so both ends of command 66 agree.
          get { return 1; }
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
            // No fields to read, so parsing always reports Static and ignores any bytes present.
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Kept for the same shape as the other messages; nothing in the try body can fail.
            this.Parsed = ParsedStatus.Unknown;
            throw;
          }
        }
        #endregion Methods
    }
}
