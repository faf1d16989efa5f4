using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Query with no payload; the data comes back in GetSurveyInstrumentDataResponse.
    /// </summary>
    [Brimeto.Types.Request]
    internal class GetSurveyInstrumentDataRequest : DeviceRequest<GetSurveyInstrumentDataRequest>
    {
        #region FunctionID
        /// <summary>
        /// Code 27 is shared with GetSurveyInstrumentDataResponse, which carries the result.
        /// </summary>
        public const byte CommandCode = 27;
      /// <summary>
      /// The Defaultconstructor of the function without parameter.
      /// </summary>
            public GetSurveyInstrumentDataRequest()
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
            // Not internal, so the request is exposed like the other functions here.
            get { return false; }
        }

        /// <summary>
        /// Function Id
        /// </summary>
        public override byte Func_Id
        {
            get { return GetSurveyInstrumentDataRequest.CommandCode; }
        }

        /// <summary>
        /// Function name
        /// </summary>
        public override string Func_Name
        {
            get { return "GetSurveyInstrumentData"; }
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

                // An empty request reads nothing, so parsing always succeeds.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status is reset before rethrowing so that callers do not see a stale PARSED.
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
      #endregion
    }
}
