/*
 * Obsolete reply to GetMipiStatusRequest, sharing its function id 14 and interface 39, made of
 * seven TU32 values. ToBinaryStream writes them one after another through the DeviceValueType
 * base, in declaration order from irqStatus to errCntrSync, so that order is the byte layout. The
 * Obsolete mark makes the compiler warn wherever the type is used. GetMipiStatus2Response, id 15,
 * carries a single TStringA instead.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
    /// <summary>
    /// The compiler warns at every reference to this type.
    /// </summary>
    [Obsolete]
    [ResponseAttribute()]
    class GetMipiStatusResponse : Brimeto.Types.Devices.DeviceResponse<GetMipiStatusResponse> {
        
        /// <summary>
        /// The first value in the stream.
        /// </summary>
        private TU32 irqStatus;
        
        /// <summary>
        /// The second value written, after irqStatus.
        /// </summary>
        private TU32 frameCntr;
        
        /// <summary>
        /// errCntrEccFixed is the third value in the stream and errCntrEccMulti the fourth.
        /// </summary>
        private TU32 errCntrEccFixed;
        
        private TU32 errCntrEccMulti;
        
        /// <summary>
        /// errCntrCrc, errCntrSot and errCntrSync follow as the fifth, sixth and seventh values.
        /// </summary>
        private TU32 errCntrCrc;
        
        private TU32 errCntrSot;
        
        private TU32 errCntrSync;
        
        public const byte MessageId = ((byte)(14));
        
        /// <summary>
        /// Each value starts as a new TU32, so the response can be written before any value is
        /// assigned.
        /// </summary>
        public GetMipiStatusResponse() {
            this.irqStatus = new TU32();
            this.frameCntr = new TU32();
            this.errCntrEccFixed = new TU32();
            this.errCntrEccMulti = new TU32();
            this.errCntrCrc = new TU32();
            this.errCntrSot = new TU32();
            this.errCntrSync = new TU32();
        }
        
        /// <summary>
        /// The parameters come in the same order as the fields are written, and no range checks are
        /// made.
        /// </summary>
        public GetMipiStatusResponse(TU32 irqStatus, TU32 frameCntr, TU32 errCntrEccFixed, TU32 errCntrEccMulti, TU32 errCntrCrc, TU32 errCntrSot, TU32 errCntrSync) {
            this.irqStatus = irqStatus;
            this.frameCntr = frameCntr;
            this.errCntrEccFixed = errCntrEccFixed;
            this.errCntrEccMulti = errCntrEccMulti;
            this.errCntrCrc = errCntrCrc;
            this.errCntrSot = errCntrSot;
            this.errCntrSync = errCntrSync;
        }
        
        public TU32 IrqStatus {
            get {
                return irqStatus;
            }
            set {
                irqStatus = value;
            }
        }
        
        public TU32 FrameCntr {
            get {
                return frameCntr;
            }
            set {
                frameCntr = value;
            }
        }
        
        public TU32 ErrCntrEccFixed {
            get {
                return errCntrEccFixed;
            }
            set {
                errCntrEccFixed = value;
            }
        }
        
        public TU32 ErrCntrEccMulti {
            get {
                return errCntrEccMulti;
            }
            set {
                errCntrEccMulti = value;
            }
        }
        
        public TU32 ErrCntrCrc {
            get {
                return errCntrCrc;
            }
            set {
                errCntrCrc = value;
            }
        }
        
        public TU32 ErrCntrSot {
            get {
                return errCntrSot;
            }
            set {
                errCntrSot = value;
            }
        }
        
        public TU32 ErrCntrSync {
            get {
                return errCntrSync;
            }
            set {
                errCntrSync = value;
            }
        }
        
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal {
            get {
                return false;
            }
        }
        
        public override byte Func_Id {
            get {
                return ((byte)(14));
            }
        }
        
        public override string Func_Name {
            get {
                return "GetMipiStatus";
            }
        }
        
        public override byte Func_InterfaceId {
            get {
                return ((byte)(39));
            }
        }
        
        public override TU16 DefaultTimeOut {
            get {
                return ((TU16)((ushort)(0)));
            }
        }
        
        /// <summary>
        /// Writes exactly seven TU32 values and nothing else; adding or reordering a field changes
        /// the byte layout.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                ((DeviceValueType)this.irqStatus).ToBinaryStream(writer);
                ((DeviceValueType)this.frameCntr).ToBinaryStream(writer);
                ((DeviceValueType)this.errCntrEccFixed).ToBinaryStream(writer);
                ((DeviceValueType)this.errCntrEccMulti).ToBinaryStream(writer);
                ((DeviceValueType)this.errCntrCrc).ToBinaryStream(writer);
                ((DeviceValueType)this.errCntrSot).ToBinaryStream(writer);
                ((DeviceValueType)this.errCntrSync).ToBinaryStream(writer);
            } catch (Exception) {
                throw;
            }
        }
    }
}
