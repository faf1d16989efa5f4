/*
 * A request with function id 0x07 on interface 0x05 that carries a CenterOfGravityMethod choice
 * and a TU32 limit. ToBinaryStream writes the enum and then the limit. ParseBinaryStream reads
 * them back in the same order and marks the base Parsed status Complete or Failed.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using DeviceMessages;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    class SetCenterOfGravityMethodRequest : DeviceRequest<SetCenterOfGravityMethodRequest>
    {
        #region Constructors

        /// <summary>
        /// A value of 0 selects whichever CenterOfGravityMethod member has the underlying value 0;
        /// the limit starts as a default TU32.
        /// </summary>
        public SetCenterOfGravityMethodRequest()
        {
            this.methodToUse = 0;
            this.qLimit = new TU32();
        }

        public SetCenterOfGravityMethodRequest(CenterOfGravityMethod methodToUse, TU32 qLimit)
        {
            this.methodToUse = methodToUse;
            this.qLimit = qLimit;
        }

        #endregion

        #region Properties

        public CenterOfGravityMethod Method
        {
            get
            {
                return this.methodToUse;
            }
            set
            {
                this.methodToUse = value;
            }
        }

        public TU32 QLimit
        {
            get
            {
                return this.qLimit;
            }
            set
            {
                this.qLimit = value;
            }
        }

        #endregion

        #region CalrivoSerializable Overrides

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// This must equal FuncIdValue and the Func_Id of SetCenterOfGravityMethodResponse, so that
        /// the request and its reply share an id.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return 0x07;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetCenterOfGravityMethod";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x05;
            }
        }

        /// <summary>
        /// The literal 0 is converted implicitly to TU16.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0;
            }
        }

        /// <summary>
        /// The order here defines the payload layout, with the enum first and QLimit second;
        /// ParseBinaryStream relies on the same order.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<CenterOfGravityMethod>(this.methodToUse, writer);
                this.qLimit.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// count is ignored. The enum is read through ReadEnum and cast, and then the TU32 is
        /// unpacked. Any failure sets Parsed to Failed before the exception is rethrown.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.methodToUse = (CenterOfGravityMethod)CalrivoSerializeRoot.ReadEnum<CenterOfGravityMethod>(reader);
                Globals.UnPack<TU32>(reader, out this.qLimit);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion

        #region Fields

        private CenterOfGravityMethod methodToUse;
        private TU32 qLimit;

        public const byte FuncIdValue = 0x07;

        #endregion
    }
}
