/*
 * Holds a request with no payload that stops bounce tests on all devices, sent on interface 26
 * with code 4. ToBinaryStream writes nothing and ParseBinaryStream only sets Parsed, so the
 * message is defined entirely by its identifier properties. It pairs with StopBounceAllResponse
 * through the shared interface and code.
 */
#pragma warning disable 612

using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.ComponentModel;
using System.IO;

namespace DeviceMessages
{
    /// <summary>
    /// Stops bounce tests on all devices. The request has no payload.
    /// </summary>
    [RequestAttribute()]
    class StopBounceAllRequest:DeviceRequest<StopBounceAllRequest>
    {
        #region CTor
        public StopBounceAllRequest()
        {
        }
        #endregion

        #region DeviceRequestHeaderBase-overrides
        [DefaultValue(false)]
        public override bool IsInternal {
            get { return false; }
        }
        public override byte Func_Id {
            get { return StopBounceAllCode; }
        }
        public override string Func_Name {
            get { return "StopBounceAll"; }
        }

        /// <summary>
        /// Interface 26 groups this with the other bounce and time sync messages. EnterStaticEvent
        /// uses 17 instead.
        /// </summary>
        public override byte Func_InterfaceId {
            get
            {
                return 26; // Interface_Id
            }
        }

        public override TU16 DefaultTimeOut {
            get
            {
                return 0x0000;
            }
        }
        #endregion

        #region methods
        /// <summary>
        /// Nothing is written, so the frame contains only the header.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try {

                // Nothing is read from reader and count is ignored, so any bytes that follow are
                // left in the stream.
                this.Parsed = ParsedStatus.Complete;
            } catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        /// <summary>
        /// Must match StopBounceAllResponse.StopBounceAllCode.
        /// </summary>
        public const byte StopBounceAllCode = 4;
    }
}
