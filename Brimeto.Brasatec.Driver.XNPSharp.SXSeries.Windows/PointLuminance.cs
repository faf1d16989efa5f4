/*
 * Pairs a Coordinate3D position with a TU8 luminance and writes, parses and compares them in that
 * order, position first. ToBinaryStream and ParseBinaryStream must stay in step so that written
 * data reads back into the same fields. The outcome of each parse is recorded in Parsed.
 */
namespace DeviceMessages {
    using System;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [DataAttribute()]
    internal class PointLuminance : DeviceValueType {
        
        private Coordinate3D position;
        
        private TU8 luminance;
        
        public const ushort TypeCode = 3592;
        
        /// <summary>
        /// Both fields start as new default instances so comparison and writing work on a freshly
        /// built object.
        /// </summary>
        public PointLuminance() {
            this.position = new Coordinate3D();
            this.luminance = new TU8();
        }
        
        public PointLuminance(Coordinate3D coord, TU8 luminance) {
            this.position = coord;
            this.luminance = luminance;
        }
        
        public Coordinate3D Position {
            get {
                return this.position;
            }
            set {
                this.position = value;
            }
        }
        
        public TU8 Luminance {
            get {
                return this.luminance;
            }
            set {
                this.luminance = value;
            }
        }
        
        public override ushort Type_Id {
            get {
                return PointLuminance.TypeCode;
            }
        }
        
        /// <summary>
        /// A constant hash of 0 stays consistent with Equals for any field values.
        /// </summary>
        public override int GetHashCode() {
            return 0;
        }
        
        public override bool Equals(object obj) {
            if ((obj == null)) {
                return false;
            }
            // Other runtime types are compared by base.Equals instead of field by field.
            if ((obj.GetType() != typeof(PointLuminance))) {
                return base.Equals(obj);
            }
            PointLuminance other = ((PointLuminance)(obj));
            // Position is checked first and a mismatch returns at once, so luminance is compared
            // only when the positions match.
            if ((!this.position.Equals(other.position))) {
                return false;
            }
            if ((!this.luminance.Equals(other.luminance))) {
                return false;
            }
            return true;
        }
        
        /// <summary>
        /// Null on both sides is equal and null only on the left is unequal; every other case is
        /// decided by Equals.
        /// </summary>
        public static bool operator ==(PointLuminance a, PointLuminance b) {
            if (((a is null) 
                        && (b is null))) {
                return true;
            }
            if ((a is null)) {
                return false;
            }
            return a.Equals(b);
        }
        
        public static bool operator !=(PointLuminance a, PointLuminance b) {
            return (!(a == b));
        }
        
        /// <summary>
        /// Position is written before luminance, the same order ParseBinaryStream reads them back
        /// in.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                this.position.ToBinaryStream(writer);
                this.luminance.ToBinaryStream(writer);
            }
            catch (Exception) {
                throw;
            }
        }
        
        /// <summary>
        /// Each UnPack writes straight into its field through the out argument, in write order. If
        /// the luminance read throws, position keeps its newly read value, Parsed is set to Failed
        /// and the exception propagates. Parsed becomes Complete only after both reads succeed.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                Globals.UnPack(reader, out this.position);
                Globals.UnPack(reader, out this.luminance);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
