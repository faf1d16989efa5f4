using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// XNP protocol function for opperating horizontal circle adjust
    /// </summary>
    [Brimeto.Types.Request]
    internal class SetHorizontalCircleAdjustRequest : DeviceRequest<SetHorizontalCircleAdjustRequest>
    {
        #region Fields
        /// <summary>
        /// The one payload value, a horizontal angle delta; the name says radians and nothing
        /// converts it.
        /// </summary>
        TD64 haDeltaRadians;
        #endregion

        #region FunctionID
        /// <summary>
        /// Code 28 is shared with SetHorizontalCircleAdjustResponse.
        /// </summary>
        public const byte CommandCode = 28;
        /// <summary>
        /// The constructor of the function without parameter
        /// </summary>
            public SetHorizontalCircleAdjustRequest()
            : base()
        {
            // Defaults to a new TD64, which is sent if HaDeltaRadians is never set.
            haDeltaRadians = new TD64();
        }

        /// <summary>
        ///  The constructor of the function with all parameters.
        /// </summary>
        /// <param name="haDeltaRadians">The delta horizontal angle.</param>
            public SetHorizontalCircleAdjustRequest(TD64 haDeltaRadians)
            : base()
        {
            // Stored as given, without range wrapping or a unit check.
            this.haDeltaRadians = haDeltaRadians;
        }
#endregion

        #region Parameters
        /// <summary>
        /// The delta horizontal angle.
        /// </summary>
        public TD64 HaDeltaRadians
        {
            get { return haDeltaRadians; }
            set { haDeltaRadians = value; }
        }
        #endregion
        #region Properties
        /// <summary>
        /// Set this property if the request is only for internal use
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
            get { return SetHorizontalCircleAdjustRequest.CommandCode; }
        }

        /// <summary>
        /// Function name
        /// </summary>
        public override string Func_Name
        {
            get { return "SetHorizontalCircleAdjust"; }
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
            // Writes the single TD64; the parse below must read exactly one of the same type.
            try
            {
                ((DeviceValueType)haDeltaRadians).ToBinaryStream(writer);
                
            }
            catch (Exception)
            {
                // The exception is rethrown unchanged to the caller.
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
                // Reads one TD64, the mirror of the write above.
                Globals.UnPack(reader, out haDeltaRadians);
                // Reached only after the value was read in full.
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
