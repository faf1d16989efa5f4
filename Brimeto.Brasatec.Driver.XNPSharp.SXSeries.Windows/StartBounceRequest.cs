/*
 * Builds the StartBounce request on interface 26 with function code 1. The payload is a target
 * address, a ReflectorStringSizeType and a size, written in that order by ToBinaryStream and read
 * back in the same order by ParseBinaryStream. The enum goes through
 * CalrivoSerializeRoot.WriteEnum and ReadEnum instead of a ToBinaryStream call of its own, so its
 * encoding is set by that helper pair. StartBounceResponse carries the same function code and
 * interface id.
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
    class StartBounceRequest:DeviceRequest<StartBounceRequest>
    {
        #region fields

        private TU16 targetDeviceAddr;
        private ReflectorStringSizeType sizeType;
        private TU16 size;
        #endregion

        #region CTor
        public StartBounceRequest()
        {
            targetDeviceAddr = new TU16();
            // Starts as NotDefined until a caller sets a real size type.
            sizeType = ReflectorStringSizeType.NotDefined;
            size = new TU16();
        }
        public StartBounceRequest(TU16 targetDeviceAddr, ReflectorStringSizeType sizeType, TU16 size)
        {
            this.targetDeviceAddr = targetDeviceAddr;
            this.sizeType = sizeType;
            this.size = size;
        }
        #endregion

        #region properties
        public TU16 TargetDeviceAddress {
            get { return targetDeviceAddr; }
            set { targetDeviceAddr = value; }
        }

        public ReflectorStringSizeType SizeType {
            get { return sizeType; }
            set { sizeType = value; }
        }

        public TU16 Size {
            get { return size; }
            set { size = value; }
        }

        #endregion

        #region DeviceRequestHeaderBase-overrides
        [DefaultValue(false)]
        public override bool IsInternal {
            get { return false; }
        }
        public override byte Func_Id {
            get { return StartBounceCode; }
        }
        public override string Func_Name {
            get { return "StartBounce"; }
        }

        public override byte Func_InterfaceId {
            get
            {
                return 26; // Interface_Id
            }
        }

        /// <summary>
        /// Returns zero, the same DefaultTimeOut value that every interface 26 request and response
        /// shown here overrides with.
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
                // The enum is written between the two TU16 fields, and ParseBinaryStream must read
                // it at the same position.
                Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<ReflectorStringSizeType>(sizeType, writer);
                size.ToBinaryStream(writer);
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
                // ReadEnum's result is cast back to ReflectorStringSizeType before it is stored.
                sizeType = (ReflectorStringSizeType) Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<ReflectorStringSizeType>(reader);
                Globals.UnPack<TU16>(reader, out size);

                this.Parsed = ParsedStatus.Complete;
            } catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        /// <summary>
        /// Equal to StartBounceResponse.StartBounceCode; both messages use interface 26.
        /// </summary>
        public const byte StartBounceCode = 1;
    }
}
