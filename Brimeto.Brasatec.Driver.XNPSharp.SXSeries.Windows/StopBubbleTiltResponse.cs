using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Empty acknowledgement for StopBubbleTilt.
    /// </summary>
    [Response]
    internal class StopBubbleTiltResponse : DeviceResponse<StopBubbleTiltResponse>
    {
        #region FunctionID
        /// <summary>
        /// Must equal StopBubbleTiltRequest.CommandCode (31).
        /// </summary>
        public const byte CommandCode = 31;
        /// <summary>
        /// The StopBubbleTilt function.
        /// </summary>
        public StopBubbleTiltResponse()
            : base()
        {

        }
        #endregion

        #region Properties
        /// <summary>
        /// Set this property if the response is only for internal use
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
            get { return StopBubbleTiltResponse.CommandCode; }
        }

        /// <summary>
        /// Function Name
        /// </summary>
        public override string Func_Name
        {
            get { return "StopBubbleTilt"; }
        }

        /// <summary>
        /// Interface ID. (Which bus is used for transmitting the frame)
        /// </summary>
            public override byte Func_InterfaceId
        {
            get { return 48; }
        }

        /// <summary>
        /// Default timeout value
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

                // Nothing is read from the stream.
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
