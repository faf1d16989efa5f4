/*
 * Reply to the power-on-all request, identified by message id 16 on interface 39. Its only data is
 * a TBool success flag, which ToBinaryStream writes and ParseBinaryStream reads back in the same
 * single slot. It has the same shape as the power-off reply, with only the id and name changed.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
    /// <summary>
    /// Reply to PowerOnAllCamerasRequest (id 16). It carries one TBool success flag.
    /// </summary>
    [ResponseAttribute()]
    class PowerOnAllCamerasResponse : Brimeto.Types.Devices.DeviceResponse<PowerOnAllCamerasResponse> {
        
        /// <summary>
        /// Replaced by ParseBinaryStream through UnPack's out parameter, so a reference taken
        /// before parsing still points to the old object.
        /// </summary>
        private TBool success;
        
        public const byte MessageId = ((byte)(16));
        
        public PowerOnAllCamerasResponse() {
            // Created up front so that serialising an unset reply writes a defined value instead
            // of failing on null.
            this.success = new TBool();
        }
        
        /// <summary>
        /// Stores the flag passed in, which is what ToBinaryStream later writes.
        /// </summary>
        public PowerOnAllCamerasResponse(TBool success) {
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
                return ((byte)(16));
            }
        }
        
        public override string Func_Name {
            get {
                return "PowerOnAllCameras";
            }
        }
        
        public override byte Func_InterfaceId {
            get {
                return ((byte)(39));
            }
        }
        
        /// <summary>
        /// The timeout of 4 matches PowerOnAllCamerasRequest, while the query messages in this set
        /// return 0.
        /// </summary>
        public override TU16 DefaultTimeOut {
            get {
                return ((TU16)((ushort)(4)));
            }
        }
        
        /// <summary>
        /// Serialises the success flag through DeviceValueType's ToBinaryStream. Nothing else is
        /// written.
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
                // Reads only the success flag. The count argument is ignored.
                Globals.UnPack<TBool>(reader, out this.success);
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                // Sets Failed before the rethrow, so the message records an unsuccessful parse
                // even when the caller handles the exception.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
