using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// XNP protocol function for getting the horizontal circle adjustment
    /// </summary>
    [Brimeto.Types.Request]
    internal class GetHorizontalCircleAdjustRequest : DeviceRequest<GetHorizontalCircleAdjustRequest>
    {   
        #region FunctionID
        /// <summary>
        /// Code 29 is shared with GetHorizontalCircleAdjustResponse, which returns the delta.
        /// </summary>
        public const byte CommandCode = 29;
        /// <summary>
        /// The constructor of the function without parameter.
        /// </summary>
        public GetHorizontalCircleAdjustRequest()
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
            // Not internal, in line with the other functions here.
            get { return false; }
        }

        /// <summary>
        /// Function Id
        /// </summary>
        public override byte Func_Id
        {
            get { return GetHorizontalCircleAdjustRequest.CommandCode; }
        }

        /// <summary>
        /// Function name
        /// </summary>
        public override string Func_Name
        {
            get { return "GetHorizontalCircleAdjust"; }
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

                // An empty request reads nothing; it is always PARSED.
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
