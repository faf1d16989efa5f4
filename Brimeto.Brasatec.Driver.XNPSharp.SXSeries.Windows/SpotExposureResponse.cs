/*
 * Represents the empty reply to SetSpotExposure, function 12 on interface 27, matching
 * SpotExposureRequest's code, interface, name and timeout of 2. The request carries a camera id
 * and three doubles, but the reply has no payload, so its parse step only sets the Parsed status.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    /// <summary>
    /// Empty reply to function 12 on interface 27.
    /// </summary>
    [Response]
    class SpotExposureResponse : DeviceResponse<SpotExposureResponse>
    {
        /// <summary>
        /// As a const, 12 is compiled into any code that references FunctionCode, and that code
        /// must be rebuilt if the value changes.
        /// </summary>
        public const byte FunctionCode = 12;

        public SpotExposureResponse()
        {
        }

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
            get { return "SetSpotExposure"; }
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
        /// No payload to write.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Nothing is read, so parsing always reports Success.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The bare throw keeps the original exception and stack trace after Failed is set.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
