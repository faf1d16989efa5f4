using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Reply carrying the current horizontal circle delta as one TD64.
    /// </summary>
    [Brimeto.Types.Response]
    internal class GetHorizontalCircleAdjustResponse : DeviceResponse<GetHorizontalCircleAdjustResponse>
    {
        #region Fields
        /// <summary>
        /// A single payload field; the wire layout is exactly one TD64.
        /// </summary>
        private TD64 haDeltaRadians;
        #endregion

        #region FunctionID
        /// <summary>
        /// Must equal GetHorizontalCircleAdjustRequest.CommandCode (29).
        /// </summary>
        public const byte CommandCode = 29;
        /// <summary>
        /// The default constructor of the function with default value.
        /// </summary>
            public GetHorizontalCircleAdjustResponse()
            : base()
        {
            // Defaults to a new TD64 so that serialization always has a value.
            haDeltaRadians = new TD64();
        }

        /// <summary>
        /// The constructor of the function with the delta ha parameter.            
        /// </summary>
        /// <param name="haDeltaRadians">
        ///     The delta ha value  
        /// </param>
        public GetHorizontalCircleAdjustResponse(TD64 haDeltaRadians)
            : base()
        {
            // Stored as passed, with no conversion from the radians named.
            this.haDeltaRadians = haDeltaRadians;
        }
        #endregion

        #region Parameters
        /// <summary>
        /// The delta ha value 
        /// </summary>
        public TD64 HaDeltaRadians
        {
            get { return haDeltaRadians; }
            set { haDeltaRadians = value; }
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
            get { return GetHorizontalCircleAdjustResponse.CommandCode; }
        }
        /// <summary>
        /// Function Name
        /// </summary>
        public override string Func_Name
        {
            get { return "GetHorizontalCircleAdjust"; }
        }
        /// <summary>
        ///     Interface ID. (Which bus is used for transmitting the frame)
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
            // Writes the one TD64 that ParseBinaryStream reads back.
            try
            {
                ((DeviceValueType)haDeltaRadians).ToBinaryStream(writer);

            }
            catch (Exception)
            {
                // Rethrows unchanged.
                throw;
            }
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
                // Mirror of the write: exactly one TD64.
                Globals.UnPack(reader, out haDeltaRadians);
                // Set only after the read succeeds.
                Parsed = ParsedStatus.Complete;

            }
            catch (Exception)
            {
                // The status is reset before rethrowing; haDeltaRadians may be left unchanged.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
