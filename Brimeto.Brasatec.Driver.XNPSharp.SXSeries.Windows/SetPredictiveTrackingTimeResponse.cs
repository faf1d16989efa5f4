using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Reply to command 61 with an empty payload; arrival alone acknowledges the set.
    /// </summary>
    [ResponseAttribute]
    internal class SetPredictiveTrackingTimeResponse : DeviceResponse<SetPredictiveTrackingTimeResponse>
    {
        #region Variables

        /// <summary>
        /// Must match SetPredictiveTrackingTimeRequest.CommandId for request and reply to pair up.
        /// </summary>
        public const byte CommandId = 61;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public SetPredictiveTrackingTimeResponse()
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
        /// Method Id for 'SetPredictiveTrackingTime'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'SetPredictiveTrackingTime'.
        /// </summary>
        public override string Func_Name
        {
          get { return "SetPredictiveTrackingTime"; }
        }

        /// <summary>
        /// Interface Id for 'SetPredictiveTrackingTime'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'SetPredictiveTrackingTime'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          // Same default timeout as the request, so both ends of command 61 agree.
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
            // Nothing is read, so any payload bytes are ignored and parsing always reports Static.
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Kept for the same shape as the other messages; the try body reads nothing that could
            // fail.
            this.Parsed = ParsedStatus.Unknown;
            throw;
          }
        }
        #endregion Methods
    }
}
