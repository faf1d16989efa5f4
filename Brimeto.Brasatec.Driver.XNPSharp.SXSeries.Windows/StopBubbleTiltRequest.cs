using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// XNP protocol function for stopping the bubble for the tilt sensor
    /// </summary>
    [Brimeto.Types.Request]
    internal class StopBubbleTiltRequest : DeviceRequest<StopBubbleTiltRequest>
    {   
        #region FunctionID
        /// <summary>
        /// Code 31, shared with StopBubbleTiltResponse; it differs from the start code 30.
        /// </summary>
        public const byte CommandCode = 31;
        /// <summary>
        ///  Constructor, initialize all  
        /// </summary>
        public StopBubbleTiltRequest()
            : base()
        {
        }
        #endregion

        #region Properties
        /// <summary>
        /// Set this property if the request is only for internal use
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            // Not internal.
            get { return false; }
        }

        /// <summary>
        /// Function Id
        /// </summary>
        public override byte Func_Id
        {
            get { return StopBubbleTiltRequest.CommandCode; }
        }

        /// <summary>
        /// Function name
        /// </summary>
        public override string Func_Name
        {
            get { return "StopBubbleTilt"; }
        }

        /// <summary>
        /// Interface Id. (Which bus is used for transmitting the frame.)
        /// </summary>
            public override byte Func_InterfaceId
        {
            get { return 48; }
        }

        /// <summary>
        /// Timeout value in milliseconds
        /// </summary>
            public override TU16 DefaultTimeOut
        {
            get {return 0;}
        }
        #endregion

        #region Serialization
        /// <summary>
        /// Converts a Response to a byte file
        /// </summary>
        /// <param name="writer">
        ///     The created stream
        /// </param>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }
        /// <summary>
        /// Converts a byte array  to a Response message
        /// </summary>
        /// <param name="reader">
        ///     The stream to get the data to convert
        /// </param>
        /// <param name="count">
        ///     Length of the data
        /// </param>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {

                // No payload, so parsing always succeeds.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status is reset before rethrowing.
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
        #endregion
    }
}
