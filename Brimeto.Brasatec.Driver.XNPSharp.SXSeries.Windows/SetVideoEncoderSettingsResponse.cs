using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Reply to SetVideoEncoderSettingsRequest. Function code 18 and interface 51 must stay equal
    /// to the request's values.
    /// </summary>
    [Response]
    internal class SetVideoEncoderSettingsResponse : DeviceResponse<SetVideoEncoderSettingsResponse>
    {
        public const byte FunctionCode = 18;

        public SetVideoEncoderSettingsResponse()
        {
        }

        #region DevicePart Member
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        #endregion

        #region Function Member
        /// <summary>
        /// The id is shared with the request, so both must change together.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return FunctionCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetVideoEncoderSettings";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        /// <summary>
        /// Zero is kept in step with the request, and its meaning is left to the base type.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0;
            }
        }
        #endregion

        #region Serialization Methods

        /// <summary>
        /// Method used by <see cref="DeviceMessageBase"/> and it's derived classes to return its serialized
        /// content.
        /// </summary>
        /// <param name="writer">A initialized <see cref="BinaryWriter"/> used to serialize this messages content.</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Method used by <see cref="DeviceMessageBase"/> and it's derived classes to set its parameters 
        /// by the serialized stream.
        /// </summary>
        /// <param name="reader">A initialized <see cref="BinaryReader"/></param>
        /// <param name="count">Hase to be ignored due to overwritten method</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // Nothing is read from the reader, so any reply body is accepted and marked Ok.
            try
            {

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                // This is only reached if the status assignment throws. The exception is rethrown
                // after the error is recorded.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
