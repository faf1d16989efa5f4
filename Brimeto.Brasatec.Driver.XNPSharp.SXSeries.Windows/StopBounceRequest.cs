/*
 * Builds the StopBounce request for one target device on interface 26, function code 2. Its only
 * payload is the target address, which ToBinaryStream writes and ParseBinaryStream reads back as a
 * single TU16. Parsed becomes Complete after that read, or Failed if it throws. StopBounceResponse
 * uses the same code and interface.
 */
#pragma warning disable 612

using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.ComponentModel;
using System.IO;

namespace DeviceMessages
{
    [RequestAttribute()]
    class StopBounceRequest:DeviceRequest<StopBounceRequest>
    {
        #region fields

        private TU16 targetDeviceAddr;
        #endregion

        #region CTor
        public StopBounceRequest()
        {
            // Gives the field an instance, so a default-built request can be serialized.
            targetDeviceAddr = new TU16();
        }
        public StopBounceRequest(TU16 targetDeviceAddr)
        {
            this.targetDeviceAddr = targetDeviceAddr;
        }
        #endregion

        #region properties
        public TU16 TargetDeviceAddress {
            get { return targetDeviceAddr; }
            set { targetDeviceAddr = value; }
        }

        #endregion

        #region DeviceRequestHeaderBase-overrides
        [DefaultValue(false)]
        public override bool IsInternal {
            get { return false; }
        }
        public override byte Func_Id {
            get { return StopBounceCode; }
        }
        public override string Func_Name {
            get { return "StopBounce"; }
        }

        public override byte Func_InterfaceId {
            get
            {
                return 26; // Interface_Id
            }
        }

        /// <summary>
        /// Zero, matching the other interface 26 requests shown here.
        /// </summary>
        public override TU16 DefaultTimeOut {
            get
            {
                return 0x0000;
            }
        }
        #endregion

        #region methods
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                targetDeviceAddr.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try {
                Globals.UnPack<TU16>(reader, out targetDeviceAddr);

                this.Parsed = ParsedStatus.Complete;
            } catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        /// <summary>
        /// Code 2 sits between StartBounce (1) and BounceProgress (3) on interface 26.
        /// </summary>
        public const byte StopBounceCode = 2;
    }
}
