/*
 * Reply to GetBrightnessLimitsRequest, with the same function id 12, interface 39 and name. Its
 * payload is one BrightnessRange, written by that type's own ToBinaryStream and read back with
 * Globals.UnPack. BrightnessRange alone defines the byte layout, so changing that type changes
 * this message's wire format.
 */
using System;
using System.IO;
using Brimeto.Types;

namespace DeviceMessages {
    [ResponseAttribute()]
    class GetBrightnessLimitsResponse : Brimeto.Types.Devices.DeviceResponse<GetBrightnessLimitsResponse> {
        
        /// <summary>
        /// The limits reported for the camera named in the matching request.
        /// </summary>
        private BrightnessRange brightnessLimit;
        
        public const byte MessageId = ((byte)(12));
        
        /// <summary>
        /// A default instance, so ToBinaryStream has an object to write before a parse or an
        /// explicit set.
        /// </summary>
        public GetBrightnessLimitsResponse() {
            this.brightnessLimit = new BrightnessRange();
        }
        
        public GetBrightnessLimitsResponse(BrightnessRange brightnessLimit) {
            this.brightnessLimit = brightnessLimit;
        }
        
        public BrightnessRange BrightnessLimit {
            get {
                return brightnessLimit;
            }
            set {
                brightnessLimit = value;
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
                return ((byte)(12));
            }
        }
        
        public override string Func_Name {
            get {
                return "GetBrightnessLimits";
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
        
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                this.brightnessLimit.ToBinaryStream(writer);
            } catch (Exception) {
                throw;
            }
        }
        
        /// <summary>
        /// count is ignored, and the number of bytes read is whatever BrightnessRange consumes.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                // out replaces the field with the newly parsed range.
                Globals.UnPack<BrightnessRange>(reader, out this.brightnessLimit);
                // Reached only after UnPack returns without throwing.
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
