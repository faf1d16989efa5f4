/*
 * Wraps one TArray of PointLuminance values as a device value that can be written to and parsed
 * from a binary stream, with equality decided by the wrapped array. Parsing records success or
 * failure in Parsed before it returns or rethrows.
 */
namespace DeviceMessages {
    using System;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [DataAttribute()]
    internal class PointArray : DeviceValueType {
        
        private TArray<PointLuminance> points;
        
        public const ushort TypeCode = 3593;
        
        /// <summary>
        /// Starting from an empty array lets Equals and ToBinaryStream call into points before
        /// anything is assigned.
        /// </summary>
        public PointArray() {
            this.points = new TArray<PointLuminance>();
        }
        
        public PointArray(TArray<PointLuminance> data) {
            this.points = data;
        }
        
        /// <summary>
        /// Converts between the stored TArray and a plain PointLuminance[] through casts defined on
        /// TArray.
        /// </summary>
        public PointLuminance[] Points {
            get {
                return ((PointLuminance[])(this.points));
            }
            set {
                this.points = ((TArray<PointLuminance>)(value));
            }
        }
        
        public override ushort Type_Id {
            get {
                return PointArray.TypeCode;
            }
        }
        
        public override int GetHashCode() {
            return 0;
        }
        
        public override bool Equals(object obj) {
            if ((obj == null)) {
                return false;
            }
            // Objects of any other runtime type are compared by base.Equals.
            if ((obj.GetType() != typeof(PointArray))) {
                return base.Equals(obj);
            }
            PointArray other = ((PointArray)(obj));
            if ((!this.points.Equals(other.points))) {
                return false;
            }
            return true;
        }
        
        /// <summary>
        /// Null on both sides counts as equal and null only on the left as unequal; every other
        /// case goes to Equals.
        /// </summary>
        public static bool operator ==(PointArray a, PointArray b) {
            if (((a is null) 
                        && (b is null))) {
                return true;
            }
            if ((a is null)) {
                return false;
            }
            return a.Equals(b);
        }
        
        public static bool operator !=(PointArray a, PointArray b) {
            return (!(a == b));
        }
        
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                this.points.ToBinaryStream(writer);
            }
            catch (Exception) {
                throw;
            }
        }
        
        /// <summary>
        /// Globals.UnPack fills points from the reader. Parsed becomes Complete only after it
        /// returns, and any exception marks Parsed as Failed before being rethrown, so a caller
        /// that catches the exception can still check Parsed.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                Globals.UnPack(reader, out this.points);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception) {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
