/*
 * Request asking the device for the brightness limits of one camera. Its whole payload is a single
 * Sensor enum, written and read through CalrivoSerializeRoot. It uses function id 12 on interface
 * 39, the same pair as GetBrightnessLimitsResponse, which carries the answer.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
    [RequestAttribute()]
    class GetBrightnessLimitsRequest : Brimeto.Types.Devices.DeviceRequest<GetBrightnessLimitsRequest> {
        
        private Sensor cameraId;
        
        public const byte MessageId = ((byte)(12));
        
        /// <summary>
        /// Starts at Sensor.None, which is what is written if CameraId is never set.
        /// </summary>
        public GetBrightnessLimitsRequest() {
            this.cameraId = Sensor.None;
        }
        
        public GetBrightnessLimitsRequest(Sensor cameraId) {
            this.cameraId = cameraId;
        }
        
        public Sensor CameraId {
            get {
                return cameraId;
            }
            set {
                cameraId = value;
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
        
        /// <summary>
        /// Returns 0, unlike the 10 of CaptureImageMatchingTemplateRequest; the code that reads
        /// DefaultTimeOut decides what zero means.
        /// </summary>
        public override TU16 DefaultTimeOut {
            get {
                return ((TU16)((ushort)(0)));
            }
        }
        
        /// <summary>
        /// The sensor is the only field, so it is the whole serialized request.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
            } catch (Exception) {
                throw;
            }
        }
        
        /// <summary>
        /// The count argument is not used, and exactly one enum is read whatever its value.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                // The failure status is recorded before the exception is rethrown.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
