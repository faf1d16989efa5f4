/*
 * Reply to GetMipiStatus2Request, sharing function id 15 and interface 39, that carries the status
 * as a single TStringA. GetMipiStatusResponse holds seven fixed TU32 values instead. This message
 * writes its one value through the DeviceValueType base and reads it with Globals.UnPack.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
    [ResponseAttribute()]
    class GetMipiStatus2Response : Brimeto.Types.Devices.DeviceResponse<GetMipiStatus2Response> {
        
        private TStringA status;
        
        public const byte MessageId = ((byte)(15));
        
        /// <summary>
        /// An empty TStringA by default, so the response can be written before a parse fills it.
        /// </summary>
        public GetMipiStatus2Response() {
            this.status = new TStringA();
        }
        
        /// <summary>
        /// Stores the given value as it is, with no length or content check.
        /// </summary>
        public GetMipiStatus2Response(TStringA status) {
            this.status = status;
        }
        
        public TStringA Status {
            get {
                return status;
            }
            set {
                status = value;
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
                return ((byte)(15));
            }
        }
        
        public override string Func_Name {
            get {
                return "GetMipiStatus2";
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
        /// Writes status through its DeviceValueType view; it is the only content of the payload.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                ((DeviceValueType)this.status).ToBinaryStream(writer);
            } catch (Exception) {
                throw;
            }
        }
        
        /// <summary>
        /// count is ignored, and the reading done by TStringA decides how many bytes are consumed.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                Globals.UnPack<TStringA>(reader, out this.status);
                // Reached only when the status was read without an exception.
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                // The Failed status is recorded before the exception is passed on.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
