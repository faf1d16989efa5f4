/*
 * Describes one device request that carries a rectangle and a Sensor that picks the camera, and
 * converts it to and from a binary stream. The rectangle is given by an upper-left and a
 * lower-right DualAxisValue corner. ToBinaryStream and ParseBinaryStream must keep the same field
 * order: upper-left corner, lower-right corner, then the sensor enum. The fixed overrides identify
 * the message as function id 1 on interface 53, with a default timeout of 10.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
    [RequestAttribute()]
    class CaptureImageMatchingTemplateRequest : Brimeto.Types.Devices.DeviceRequest<CaptureImageMatchingTemplateRequest> {
        
        private DualAxisValue upperLeftCorner;
        
        private DualAxisValue lowerRightCorner;
        
        private Sensor cameraId;
        
        /// <summary>
        /// Same value as Func_Id, so both must be changed together if the id changes.
        /// </summary>
        public const byte MessageId = ((byte)(1));
        
        /// <summary>
        /// The default corners are freshly constructed and the sensor is Sensor.None, so
        /// ToBinaryStream has values to write even before any property is set.
        /// </summary>
        public CaptureImageMatchingTemplateRequest() {
            this.upperLeftCorner = new DualAxisValue();
            this.lowerRightCorner = new DualAxisValue();
            this.cameraId = Sensor.None;
        }
        
        /// <summary>
        /// Stores the arguments as given, with no check that the corners are ordered or that the
        /// sensor differs from None.
        /// </summary>
        public CaptureImageMatchingTemplateRequest(DualAxisValue upperLeftCorner, DualAxisValue lowerRightCorner, Sensor cameraId) {
            this.upperLeftCorner = upperLeftCorner;
            this.lowerRightCorner = lowerRightCorner;
            this.cameraId = cameraId;
        }
        
        public DualAxisValue UpperLeftCorner {
            get {
                return upperLeftCorner;
            }
            set {
                upperLeftCorner = value;
            }
        }
        
        public DualAxisValue LowerRightCorner {
            get {
                return lowerRightCorner;
            }
            set {
                lowerRightCorner = value;
            }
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
                return ((byte)(1));
            }
        }
        
        public override string Func_Name {
            get {
                return "CaptureImageMatchingTemplate";
            }
        }
        
        public override byte Func_InterfaceId {
            get {
                return ((byte)(53));
            }
        }
        
        public override TU16 DefaultTimeOut {
            get {
                return ((TU16)((ushort)(10)));
            }
        }
        
        /// <summary>
        /// Writes the fields in the order ParseBinaryStream reads them, so reordering either side
        /// breaks the round trip; exceptions reach the caller unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                this.upperLeftCorner.ToBinaryStream(writer);
                this.lowerRightCorner.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
            } catch (Exception) {
                throw;
            }
        }
        
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                // UnPack fills the field through out, so the default corner is replaced rather
                // than updated.
                Globals.UnPack<DualAxisValue>(reader, out this.upperLeftCorner);
                Globals.UnPack<DualAxisValue>(reader, out this.lowerRightCorner);
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                // Set only after all three fields are read, so a partial read never reports
                // Complete.
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                // The message is marked Failed before rethrowing, so the caller gets both the
                // status and the original exception.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
