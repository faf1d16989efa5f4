/*
 * Reply to the power-off-all request under message id 17 on interface 39, carrying one TBool
 * success flag. ToBinaryStream writes that flag and ParseBinaryStream reads it back from the same
 * position, with no header or length of its own, so a reply written by one can be read by the
 * other.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
    /// <summary>
    /// Reply to PowerOffAllCamerasRequest (id 17). The only payload is the success flag.
    /// </summary>
    [ResponseAttribute()]
    class PowerOffAllCamerasResponse : Brimeto.Types.Devices.DeviceResponse<PowerOffAllCamerasResponse> {
        
        /// <summary>
        /// Holds the device's answer. ParseBinaryStream assigns a new value through UnPack's out
        /// parameter instead of changing the existing object.
        /// </summary>
        private TBool success;
        
        public const byte MessageId = ((byte)(17));
        
        public PowerOffAllCamerasResponse() {
            // Starts with a fresh TBool so that ToBinaryStream does not fail on null.
            this.success = new TBool();
        }
        
        public PowerOffAllCamerasResponse(TBool success) {
            this.success = success;
        }
        
        public TBool Success {
            get {
                return success;
            }
            set {
                success = value;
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
                return ((byte)(17));
            }
        }
        
        public override string Func_Name {
            get {
                return "PowerOffAllCameras";
            }
        }
        
        public override byte Func_InterfaceId {
            get {
                return ((byte)(39));
            }
        }
        
        /// <summary>
        /// Uses the same timeout of 4 as PowerOffAllCamerasRequest.
        /// </summary>
        public override TU16 DefaultTimeOut {
            get {
                return ((TU16)((ushort)(4)));
            }
        }
        
        /// <summary>
        /// The cast makes the call go through DeviceValueType's ToBinaryStream. The bytes it writes
        /// form the whole payload.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                ((DeviceValueType)this.success).ToBinaryStream(writer);
            } catch (Exception) {
                throw;
            }
        }
        
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                // Reads one TBool and ignores count.
                Globals.UnPack<TBool>(reader, out this.success);
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                // If UnPack throws, for example on a stream that holds too few bytes, the parse
                // state becomes Failed and the exception still propagates.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
