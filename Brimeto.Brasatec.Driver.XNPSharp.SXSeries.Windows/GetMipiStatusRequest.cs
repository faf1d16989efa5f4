/*
 * Request with no parameters, function 14 on interface 39, paired with GetMipiStatusResponse. It
 * is marked Obsolete, so the compiler warns at each use. It writes no payload, and parsing only
 * marks it Complete.
 */
using System;
using System.IO;
using Brimeto.Types;

namespace DeviceMessages {
    /// <summary>
    /// GetMipiStatus2Request uses the next id, 15, with the same empty payload.
    /// </summary>
    [Obsolete]
    [RequestAttribute()]
    class GetMipiStatusRequest : Brimeto.Types.Devices.DeviceRequest<GetMipiStatusRequest> {
        
        public const byte MessageId = ((byte)(14));
        
        /// <summary>
        /// No state of its own to initialize.
        /// </summary>
        public GetMipiStatusRequest() {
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
        /// Writes zero payload bytes.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
        }
        
        /// <summary>
        /// Ignores the reader and count and reports Complete.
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
