/*
 * Holds three arrays of TD64 values as a device value that can be written to a binary stream. The
 * arrays are written in a fixed order: facet angles, then along deflection, then across
 * deflection. Equality compares the three arrays field by field, and the == and != operators go
 * through Equals after handling null operands.
 */
namespace DeviceMessages {
    using System;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [DataAttribute()]
    internal class AngleSet : DeviceValueType {
        
        private TArray<TD64> facetAngles;
        
        private TArray<TD64> deflectionAlong;
        
        private TArray<TD64> deflectionAcross;
        
        public const ushort TypeCode = 3595;
        
        /// <summary>
        /// Every field starts as an empty TArray, so Equals and ToBinaryStream can call into each
        /// field on a freshly built object.
        /// </summary>
        public AngleSet() {
            this.facetAngles = new TArray<TD64>();
            this.deflectionAcross = new TArray<TD64>();
            this.deflectionAlong = new TArray<TD64>();
        }
        
        public AngleSet(TArray<TD64> facetAngles, TArray<TD64> deflectionAlong, TArray<TD64> deflectionAcross) {
            this.facetAngles = facetAngles;
            this.deflectionAcross = deflectionAcross;
            this.deflectionAlong = deflectionAlong;
        }
        
        /// <summary>
        /// The getter turns the stored TArray into a TD64[] through a cast defined by TArray, and
        /// the setter casts a TD64[] back, so callers work with plain arrays.
        /// </summary>
        public TD64[] FacetAngles {
            get {
                return ((TD64[])(this.facetAngles));
            }
            set {
                this.facetAngles = ((TArray<TD64>)(value));
            }
        }
        
        public TD64[] DeflectionAlong {
            get {
                return ((TD64[])(this.deflectionAlong));
            }
            set {
                this.deflectionAlong = ((TArray<TD64>)(value));
            }
        }
        
        public TD64[] DeflectionAcross {
            get {
                return ((TD64[])(this.deflectionAcross));
            }
            set {
                this.deflectionAcross = ((TArray<TD64>)(value));
            }
        }
        
        public override ushort Type_Id {
            get {
                return AngleSet.TypeCode;
            }
        }
        
        /// <summary>
        /// Every instance hashes to 0, which keeps hashing consistent with Equals whatever the
        /// arrays hold.
        /// </summary>
        public override int GetHashCode() {
            return 0;
        }
        
        public override bool Equals(object obj) {
            if ((obj == null)) {
                return false;
            }
            // An object of any other runtime type, a subclass included, is handed to base.Equals
            // instead of the field comparison.
            if ((obj.GetType() != typeof(AngleSet))) {
                return base.Equals(obj);
            }
            AngleSet other = ((AngleSet)(obj));
            if ((!this.facetAngles.Equals(other.facetAngles))) {
                return false;
            }
            if ((!this.deflectionAlong.Equals(other.deflectionAlong))) {
                return false;
            }
            if ((!this.deflectionAcross.Equals(other.deflectionAcross))) {
                return false;
            }
            return true;
        }
        
        /// <summary>
        /// Two null operands are equal, and a null left operand against a non-null right is
        /// unequal; otherwise Equals decides, and it returns false when only b is null.
        /// </summary>
        public static bool operator ==(AngleSet a, AngleSet b) {
            if (((a is null) 
                        && (b is null))) {
                return true;
            }
            if ((a is null)) {
                return false;
            }
            return a.Equals(b);
        }
        
        public static bool operator !=(AngleSet a, AngleSet b) {
            return (!(a == b));
        }
        
        /// <summary>
        /// This write order is the record layout, so anything reading it must take the three arrays
        /// in the same order; exceptions are rethrown unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                this.facetAngles.ToBinaryStream(writer);
                this.deflectionAlong.ToBinaryStream(writer);
                this.deflectionAcross.ToBinaryStream(writer);
            }
            catch (Exception) {
                throw;
            }
        }
    }
}
