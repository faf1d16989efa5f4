/*
 * Empty reply for SetRectificationEnable, function 11 on interface 39, with no fields: no bytes
 * are written, and parsing only marks it Complete.
 */
using System;
using System.IO;
using Brimeto.Types;

namespace DeviceMessages {
    [ResponseAttribute()]
    class SetRectificationEnableResponse : Brimeto.Types.Devices.DeviceResponse<SetRectificationEnableResponse> {
        
        public const byte MessageId = ((byte)(11));
        
        /// <summary>
        /// Nothing to initialize, since the response carries no data.
        /// </summary>
        public SetRectificationEnableResponse() {
        }
        
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal {
            get {
                return false;
            }
        }
        
        public override byte Func_Id {
            get {
                return ((byte)(11));
            }
        }
        
        public override string Func_Name {
            get {
                return "SetRectificationEnable";
            }
        }
        
        public override byte Func_InterfaceId {
            get {
                return ((byte)(39));
            }
        }
        
        /// <summary>
        /// Zero, as for the other interface 39 messages here except PowerOnAllCameras.
        /// </summary>
        public override TU16 DefaultTimeOut {
            get {
                return ((TU16)((ushort)(0)));
            }
        }
        
        /// <summary>
        /// Writes zero bytes, so only the message's identity carries information.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
        }
        
        /// <summary>
        /// The reader and count are left untouched, so any bytes in the stream stay unread.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
