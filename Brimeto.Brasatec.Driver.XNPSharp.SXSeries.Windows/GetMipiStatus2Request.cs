/*
 * Request with no parameters, function 15 on interface 39, whose reply is GetMipiStatus2Response.
 * It has no payload: nothing is written, and parsing only sets the status to Complete.
 */
using System;
using System.IO;
using Brimeto.Types;

namespace DeviceMessages {
    [RequestAttribute()]
    class GetMipiStatus2Request : Brimeto.Types.Devices.DeviceRequest<GetMipiStatus2Request> {
        
        public const byte MessageId = ((byte)(15));
        
        /// <summary>
        /// There are no fields to set, so instances differ only in their base state.
        /// </summary>
        public GetMipiStatus2Request() {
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
        
        /// <summary>
        /// Zero timeout, the same as most interface 39 messages here.
        /// </summary>
        public override TU16 DefaultTimeOut {
            get {
                return ((TU16)((ushort)(0)));
            }
        }
        
        /// <summary>
        /// The empty body writes zero payload bytes.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
        }
        
        /// <summary>
        /// The reader is not touched and count is ignored, so any bytes in the stream stay unread.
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
