using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Response to the TurnToHa request. It carries no payload, so its arrival is the whole
    /// acknowledgement.
    /// </summary>
    [Response]
    internal class TurnToHaResponse : DeviceResponse<TurnToHaResponse>
    {
      #region FunctionID
      /// <summary>
      /// Every message on interface 48 has its own code; the request and response of one function
      /// share it, and that is how a response is paired with its request.
      /// </summary>
      public const byte CommandCode = 24;
      /// <summary>
      /// The TurnToHa response
      /// </summary>
      public TurnToHaResponse()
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
            get { return false; }
        }

      /// <summary>
      /// Function Id
      /// </summary>
        public override byte Func_Id
        {
            get { return TurnToHaResponse.CommandCode; }
        }

      /// <summary>
      /// Function Name
      /// </summary>
        public override string Func_Name
        {
            get { return "TurnToHa"; }
        }

      /// <summary>
      /// Interface ID. (Which bus is used for transmitting the frame)
      /// </summary>
            public override byte Func_InterfaceId
        {
            // Interface 48 is shared by every message here, so changing it for one side of a pair
            // alone would leave the request and response on different buses.
            get { return 48; }
        }

      /// <summary>
      /// Default timeout value
      /// </summary>
            public override TU16 DefaultTimeOut
        {
            // Zero is the same default timeout that every message here reports.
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

                    // With an empty payload nothing is read from the stream, so this always ends
                    // as PARSED and the count is not checked.
                    Parsed = ParsedStatus.Complete;
                }
                catch(Exception)
                {
               
                    // The status is set before the rethrow so that a caller inspecting the message
                    // after a failure never sees a stale PARSED.
                    Parsed = ParsedStatus.Failed;
                throw;
                }
        }
        #endregion
    }
}
