/*
 * Request with message id 17 on interface 39 that tells the device to power off every camera. Its
 * body is empty in both directions, and the matching reply is PowerOffAllCamerasResponse, which
 * uses the same id.
 */
using System;
using System.IO;
using Brimeto.Types;

namespace DeviceMessages {
    /// <summary>
    /// Switches all cameras off. It has no payload and uses the same timeout of 4 as power-on.
    /// </summary>
    [RequestAttribute()]
    class PowerOffAllCamerasRequest : Brimeto.Types.Devices.DeviceRequest<PowerOffAllCamerasRequest> {
        
        /// <summary>
        /// MessageId and Func_Id both return 17 and must be changed together. The reply class uses
        /// the same value.
        /// </summary>
        public const byte MessageId = ((byte)(17));
        
        public PowerOffAllCamerasRequest() {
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
        /// The timeout of 4 is the same in PowerOffAllCamerasResponse and in the power-on pair. The
        /// query requests and replies in this set return 0.
        /// </summary>
        public override TU16 DefaultTimeOut {
            get {
                return ((TU16)((ushort)(4)));
            }
        }
        
        /// <summary>
        /// Writes nothing, which matches ParseBinaryStream reading nothing. Adding a payload here
        /// would need a matching read there.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
        }
        
        /// <summary>
        /// Reads no bytes and only sets the parsed state.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                // Marks the message as Failed before rethrowing, so callers that catch the
                // exception can still see the parse state.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
