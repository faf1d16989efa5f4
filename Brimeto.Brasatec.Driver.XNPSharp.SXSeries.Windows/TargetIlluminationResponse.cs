/*
 * Represents the empty reply to SetTargetIllumination, function 14 on interface 27, matching
 * TargetIlluminationRequest, whose only payload is a Step enum. Because the reply carries nothing,
 * serializing writes no bytes and parsing just marks Parsed as Complete.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    /// <summary>
    /// Empty reply to function 14 on interface 27.
    /// </summary>
    [Response]
    class TargetIlluminationResponse : DeviceResponse<TargetIlluminationResponse>
    {
        public const byte FunctionCode = 14;

        public TargetIlluminationResponse()
        {
        }

        /// <summary>
        /// The attribute declares false as the default for IsInternal, and the getter always
        /// returns false, so the value always equals its declared default.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return FunctionCode; }
        }

        public override string Func_Name
        {
            get { return "SetTargetIllumination"; }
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

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads nothing, so parsing always succeeds.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is set before rethrowing, so callers that catch the exception can still
                // inspect the status.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
