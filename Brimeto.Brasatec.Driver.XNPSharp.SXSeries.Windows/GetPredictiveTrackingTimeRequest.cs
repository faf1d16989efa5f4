using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Command 62 request with no payload; the time comes back in
    /// GetPredictiveTrackingTimeResponse.
    /// </summary>
    [RequestAttribute]
    internal class GetPredictiveTrackingTimeRequest : DeviceRequest<GetPredictiveTrackingTimeRequest>
    {
        #region Variables

        /// <summary>
        /// Must match GetPredictiveTrackingTimeResponse.CommandId so the reply carrying the time is
        /// paired with this request.
        /// </summary>
        public const byte CommandId = 62;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public GetPredictiveTrackingTimeRequest()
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
        /// Method Id for 'GetPredictiveTrackingTime'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'GetPredictiveTrackingTime'.
        /// </summary>
        public override string Func_Name
        {
          get { return "GetPredictiveTrackingTime"; }
        }

        /// <summary>
        /// Interface Id for 'GetPredictiveTrackingTime'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'GetPredictiveTrackingTime'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          // Zero means no per-method timeout is specified for this query.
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
            // There is no payload to read, so parsing always succeeds and count is ignored.
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Kept for the same shape as the other messages; nothing in the try body reads from
            // the stream.
            this.Parsed = ParsedStatus.Unknown;
            throw;
          }
        }
        #endregion Methods
    }
}
