/*
 * Represents the device's empty acknowledgment of ChangeVideoSharpness, function 10 on interface
 * 27. All metadata properties return fixed values and the stream methods move no bytes, so one
 * response object differs from another only in its inherited Parsed status.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    /// <summary>
    /// Empty reply to function 10 on interface 27.
    /// </summary>
    [Response]
    class SharpnessResponse : DeviceResponse<SharpnessResponse>
    {
        public const byte FunctionCode = 10;

        public SharpnessResponse()
        {
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            // Func_Id returns the constant, so both report 10 and cannot drift apart.
            get { return FunctionCode; }
        }

        public override string Func_Name
        {
            get { return "ChangeVideoSharpness"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 27; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return (ushort)2; }
        }

        /// <summary>
        /// Reply has no fields to write.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// The count argument is ignored. Even if the reader still holds bytes, none are consumed
        /// and the status is still set to Complete.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // No bytes are consumed, so parsing cannot fail.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
