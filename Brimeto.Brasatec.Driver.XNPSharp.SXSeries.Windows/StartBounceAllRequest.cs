/*
 * Serialises a request to start bounce tests without a target address, sent on interface 26 with
 * code 3. The request carries a size type and a two-byte size. ToBinaryStream writes the enum
 * through CalrivoSerializeRoot.WriteEnum and then the size. ParseBinaryStream reads the two back
 * in the same order and then sets Parsed. StartBounceAllResponse answers it through the same
 * interface and code.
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
    /// Same as StartBounceRequest but without the target address, so the test applies to every
    /// connected device.
    /// </summary>
    [RequestAttribute()]
    class StartBounceAllRequest:DeviceRequest<StartBounceAllRequest>
    {
        #region fields

        /// <summary>
        /// This is held as a plain enum rather than a wrapper type, so its width on the wire is set
        /// by CalrivoSerializeRoot and not by this class.
        /// </summary>
        private ReflectorStringSizeType sizeType;
        private TU16 size;
        #endregion

        #region CTor
        public StartBounceAllRequest()
        {
            // NotDefined is the default. The same rule applies as for the single-target request.
            sizeType = ReflectorStringSizeType.NotDefined;
            size = new TU16();
        }
        /// <summary>
        /// Both values are stored unchecked, and a null size is only noticed when ToBinaryStream
        /// dereferences it.
        /// </summary>
        public StartBounceAllRequest(ReflectorStringSizeType sizeType, TU16 size)
        {
            this.sizeType = sizeType;
            this.size = size;
        }
        #endregion

        #region properties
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
            get { return StartBounceAllCode; }
        }
        public override string Func_Name {
            get { return "StartBounceAll"; }
        }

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
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The layout is the same as StartBounceRequest with the leading address left out.
                // The two formats must not be swapped.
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
                // The enum is read before the size. Reading them in the other order would take the
                // size from the enum's bytes.
                sizeType = (ReflectorStringSizeType) Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<ReflectorStringSizeType>(reader);
                // The count argument is not consulted here. TU16 decides how many bytes are read.
                Globals.UnPack<TU16>(reader, out size);

                // Parsed is set here only after both reads succeed. If the size read fails,
                // sizeType has already been replaced and Parsed becomes Failed.
                this.Parsed = ParsedStatus.Complete;
            } catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        /// <summary>
        /// Must match StartBounceAllResponse.StartBounceAllCode.
        /// </summary>
        public const byte StartBounceAllCode = 3;
    }
}
