using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Reply to command 64 with an empty payload; arrival acknowledges the new active target.
    /// </summary>
    [ResponseAttribute]
    internal class SetActiveTargetDr2Response : DeviceResponse<SetActiveTargetDr2Response>
    {
        #region Variables

        /// <summary>
        /// Must equal SetActiveTargetDr2Request.CommandId for reply matching.
        /// </summary>
        public const byte CommandId = 64;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public SetActiveTargetDr2Response()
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
        /// Method Id for 'SetActiveTargetDr2'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'SetActiveTargetDr2'.
        /// </summary>
        public override string Func_Name
        {
          get { return "SetActiveTargetDr2"; }
        }

        /// <summary>
        /// Interface Id for 'SetActiveTargetDr2'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'SetActiveTargetDr2'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          // Matches the request's timeout of 5, so both ends of command 64 agree.
          get { return 5; }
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
            // No fields to read, so any bytes present are ignored and the status is always Static.
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Kept for the same shape as the other messages; the try body cannot fail.
            this.Parsed = ParsedStatus.Unknown;
            throw;
          }
        }
        #endregion Methods
    }
}
