using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Reply to SetEdgeFilterSettings3DRequest. Function code 16 and interface 51 must match the
    /// request.
    /// </summary>
    [Response]
    internal class SetEdgeFilterSettings3DResponse : DeviceResponse<SetEdgeFilterSettings3DResponse>
    {
        public const byte FunctionCode = 16;


        public SetEdgeFilterSettings3DResponse()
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
        /// The request uses this same id, so changing it on one side only would stop replies from
        /// being matched.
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
                return "SetEdgeFilterSettings3D";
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
        /// Zero is returned to mirror the request, and its meaning is left to the base type.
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
            // Nothing is read from the reader, so an acknowledgement with any trailing bytes is
            // still marked Ok.
            try
            {

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                // This can only be reached if setting Parsed itself throws. The exception is
                // rethrown after the status is recorded.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
