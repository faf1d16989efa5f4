/*
 * Holds four TD64 precision values (ha, va, edm meter and edm ppm) that are written, parsed and
 * compared in one fixed order. The writer and the parser must keep that order so that a written
 * record reads back into the same fields. The result of each parse is recorded in Parsed.
 */
namespace DeviceMessages {
    using System;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [DataAttribute()]
    internal class PrecisionSet : DeviceValueType {
        
        private TD64 haPrecision;
        
        private TD64 vaPrecision;
        
        private TD64 edmPrecisionMeter;
        
        private TD64 edmPrecisionPpm;
        
        public const ushort TypeCode = 3594;
        
        /// <summary>
        /// Each field starts as a new TD64 so Equals and ToBinaryStream can call into all four on a
        /// freshly built object.
        /// </summary>
        public PrecisionSet() {
            this.haPrecision = new TD64();
            this.edmPrecisionMeter = new TD64();
            this.vaPrecision = new TD64();
            this.edmPrecisionPpm = new TD64();
        }
        
        /// <summary>
        /// The parameter names give the expected units, radians for the two angle values and meters
        /// and ppm for the two edm values; the constructor stores the values without any
        /// conversion.
        /// </summary>
        public PrecisionSet(TD64 haPrecisionInRadians, TD64 vaPrecisionInRadians, TD64 edmPrecisionInMeter, TD64 edmPrecisionInPpm) {
            this.haPrecision = haPrecisionInRadians;
            this.vaPrecision = vaPrecisionInRadians;
            this.edmPrecisionMeter = edmPrecisionInMeter;
            this.edmPrecisionPpm = edmPrecisionInPpm;
        }
        
        public TD64 HaPrecision {
            get {
                return this.haPrecision;
            }
            set {
                this.haPrecision = value;
            }
        }
        
        public TD64 VaPrecision {
            get {
                return this.vaPrecision;
            }
            set {
                this.vaPrecision = value;
            }
        }
        
        public TD64 EdmPrecisionMeter {
            get {
                return this.edmPrecisionMeter;
            }
            set {
                this.edmPrecisionMeter = value;
            }
        }
        
        public TD64 EdmPrecisionPpm {
            get {
                return this.edmPrecisionPpm;
            }
            set {
                this.edmPrecisionPpm = value;
            }
        }
        
        public override ushort Type_Id {
            get {
                return PrecisionSet.TypeCode;
            }
        }
        
        /// <summary>
        /// Returning 0 for every instance keeps hashing consistent with the four-field Equals.
        /// </summary>
        public override int GetHashCode() {
            return 0;
        }
        
        public override bool Equals(object obj) {
            if ((obj == null)) {
                return false;
            }
            // An object of any other runtime type, a subclass included, is handed to base.Equals.
            if ((obj.GetType() != typeof(PrecisionSet))) {
                return base.Equals(obj);
            }
            PrecisionSet other = ((PrecisionSet)(obj));
            // Fields are compared in serialization order, and the first mismatch returns false
            // without examining the later fields.
            if ((!this.haPrecision.Equals(other.haPrecision))) {
                return false;
            }
            if ((!this.vaPrecision.Equals(other.vaPrecision))) {
                return false;
            }
            if ((!this.edmPrecisionMeter.Equals(other.edmPrecisionMeter))) {
                return false;
            }
            if ((!this.edmPrecisionPpm.Equals(other.edmPrecisionPpm))) {
                return false;
            }
            return true;
        }
        
        /// <summary>
        /// Two nulls are equal and a null left operand against a non-null right is unequal;
        /// otherwise Equals decides, returning false when only b is null.
        /// </summary>
        public static bool operator ==(PrecisionSet a, PrecisionSet b) {
            if (((a is null) 
                        && (b is null))) {
                return true;
            }
            if ((a is null)) {
                return false;
            }
            return a.Equals(b);
        }
        
        public static bool operator !=(PrecisionSet a, PrecisionSet b) {
            return (!(a == b));
        }
        
        /// <summary>
        /// Writes ha, va, edm meter and edm ppm in that order, which is the record layout
        /// ParseBinaryStream expects; exceptions are rethrown unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                this.haPrecision.ToBinaryStream(writer);
                this.vaPrecision.ToBinaryStream(writer);
                this.edmPrecisionMeter.ToBinaryStream(writer);
                this.edmPrecisionPpm.ToBinaryStream(writer);
            }
            catch (Exception) {
                throw;
            }
        }
        
        /// <summary>
        /// Reads the four fields through out arguments in write order, so each field is replaced as
        /// soon as its UnPack returns. If a later read throws, the earlier fields keep their new
        /// values, Parsed is set to Failed and the exception propagates. Parsed becomes Complete
        /// only after all four reads succeed.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                Globals.UnPack(reader, out this.haPrecision);
                Globals.UnPack(reader, out this.vaPrecision);
                Globals.UnPack(reader, out this.edmPrecisionMeter);
                Globals.UnPack(reader, out this.edmPrecisionPpm);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public TD64 f { get; set; } = new TD64();

        public TD64 g { get; set; } = new TD64();

        public TD64 h { get; set; } = new TD64();

        public TD64 i { get; set; } = new TD64();
    }
}
