/*
 * Request for a camera's exposure limits, whose entire payload is one Sensor enum. It is function
 * 13 on interface 39, the same values as GetExposureLimitsResponse. Both writing and parsing go
 * through the enum helpers of CalrivoSerializeRoot, so both forms come from the same class.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
    [RequestAttribute()]
    class GetExposureLimitsRequest : Brimeto.Types.Devices.DeviceRequest<GetExposureLimitsRequest> {
        
        private Sensor cameraId;
        
        public const byte MessageId = ((byte)(13));
        
        public GetExposureLimitsRequest() {
            // Sensor.None is sent when no camera has been chosen.
            this.cameraId = Sensor.None;
        }
        
        /// <summary>
        /// No validation is done, so any Sensor value, None included, is accepted.
        /// </summary>
        public GetExposureLimitsRequest(Sensor cameraId) {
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
        
        /// <summary>
        /// Writes only the sensor, because the request has no other field.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
            } catch (Exception) {
                throw;
            }
        }
        
        /// <summary>
        /// count is not consulted: one enum is read, and a successful read marks the message
        /// Complete.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                // Parsed is set to Failed before the exception continues upward.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
