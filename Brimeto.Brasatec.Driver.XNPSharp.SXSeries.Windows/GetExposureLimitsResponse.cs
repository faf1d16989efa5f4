/*
 * Reply to GetExposureLimitsRequest, with function id 13 and interface 39 like the request, whose
 * payload is a single GainTimeRange. Writing is delegated to GainTimeRange.ToBinaryStream and
 * reading to Globals.UnPack, so the range type alone fixes the byte layout.
 */
using System;
using System.IO;
using Brimeto.Types;

namespace DeviceMessages {
    [ResponseAttribute()]
    class GetExposureLimitsResponse : Brimeto.Types.Devices.DeviceResponse<GetExposureLimitsResponse> {
        
        /// <summary>
        /// The device's exposure limits, held as a GainTimeRange, whereas the brightness reply uses
        /// BrightnessRange.
        /// </summary>
        private GainTimeRange exposureLimit;
        
        public const byte MessageId = ((byte)(13));
        
        /// <summary>
        /// A default range is created so the object can be written before any data is parsed.
        /// </summary>
        public GetExposureLimitsResponse() {
            this.exposureLimit = new GainTimeRange();
        }
        
        public GetExposureLimitsResponse(GainTimeRange exposureLimit) {
            this.exposureLimit = exposureLimit;
        }
        
        public GainTimeRange ExposureLimit {
            get {
                return exposureLimit;
            }
            set {
                exposureLimit = value;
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
                return ((byte)(13));
            }
        }
        
        public override string Func_Name {
            get {
                return "GetExposureLimits";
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
                this.exposureLimit.ToBinaryStream(writer);
            } catch (Exception) {
                throw;
            }
        }
        
        /// <summary>
        /// The count parameter is unused, and UnPack reads as much as GainTimeRange needs.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                // out replaces the field with the newly parsed range.
                Globals.UnPack<GainTimeRange>(reader, out this.exposureLimit);
                // Marked Complete only if UnPack finished without an exception.
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
