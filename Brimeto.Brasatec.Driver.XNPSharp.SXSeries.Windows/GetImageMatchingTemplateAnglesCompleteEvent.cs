/*
 * Event class derived from DeviceEventFromServer that reports a two-axis angle together with its
 * two-axis standard deviation. It has the same interface 53 and function id 1 as
 * CaptureImageMatchingTemplateRequest. Both values are DualAxisValue objects, written as angle
 * then standard deviation, and ParseBinaryStream reads them back in that order. Unlike the request
 * and response classes, it does not override DefaultTimeOut.
 */
using System;
using System.IO;
using Brimeto.Types;

namespace DeviceMessages {
    [DeviceEventAttribute()]
    class GetImageMatchingTemplateAnglesCompleteEvent : Brimeto.Types.Devices.DeviceEventFromServer<GetImageMatchingTemplateAnglesCompleteEvent> {
        
        /// <summary>
        /// The first value in the stream.
        /// </summary>
        private DualAxisValue angle;
        
        /// <summary>
        /// The spread of the angle per axis; it follows angle in the stream.
        /// </summary>
        private DualAxisValue standardDeviation;
        
        public const byte MessageId = ((byte)(1));
        
        /// <summary>
        /// Creates empty values so the event can be serialized before it is parsed.
        /// </summary>
        public GetImageMatchingTemplateAnglesCompleteEvent() {
            this.angle = new DualAxisValue();
            this.standardDeviation = new DualAxisValue();
        }
        
        public GetImageMatchingTemplateAnglesCompleteEvent(DualAxisValue angle, DualAxisValue standardDeviation) {
            this.angle = angle;
            this.standardDeviation = standardDeviation;
        }
        
        public DualAxisValue Angle {
            get {
                return angle;
            }
            set {
                angle = value;
            }
        }
        
        public DualAxisValue StandardDeviation {
            get {
                return standardDeviation;
            }
            set {
                standardDeviation = value;
            }
        }
        
        public override byte Func_Id {
            get {
                return ((byte)(1));
            }
        }
        
        [System.ComponentModel.DefaultValue(false)]
        public override bool IsInternal {
            get {
                return false;
            }
        }
        
        public override string Func_Name {
            get {
                return "GetImageMatchingTemplateAnglesComplete";
            }
        }
        
        public override byte Func_InterfaceId {
            get {
                return ((byte)(53));
            }
        }
        
        /// <summary>
        /// The order must match ParseBinaryStream: angle first, then standard deviation.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                this.angle.ToBinaryStream(writer);
                this.standardDeviation.ToBinaryStream(writer);
            } catch (Exception) {
                throw;
            }
        }
        
        /// <summary>
        /// count is unused, and each DualAxisValue reads its own length.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                Globals.UnPack<DualAxisValue>(reader, out this.angle);
                Globals.UnPack<DualAxisValue>(reader, out this.standardDeviation);
                base.Parsed = ParsedStatus.Complete;
            } catch (Exception) {
                // The status is set to Failed and the exception is rethrown, so a half-read event
                // is not left marked Complete.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
