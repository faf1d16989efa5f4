/*
 * Holds a 3x3 grid of TD64 values as a device variable with id 6981, category 1 and interface id
 * 27, with fields and properties named by row and then column. A new instance starts as the
 * identity matrix. Equality compares all nine elements by value, and ParseBinaryStream refills the
 * elements from a BinaryReader in row-major order, recording Complete or Failed in the inherited
 * Parsed status.
 */
namespace DeviceMessages
{
    using System;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Variable]
    internal class Matrix3x3 : VariableType
    {
        /// <summary>
        /// The digits in each name are row then column, so element12 is row 1, column 2, and
        /// element21 is row 2, column 1.
        /// </summary>
        private TD64 element11;
        private TD64 element12;
        private TD64 element13;
        private TD64 element21;
        private TD64 element22;
        private TD64 element23;
        private TD64 element31;
        private TD64 element32;
        private TD64 element33;
        /// <summary>
        /// Returned by Variable_Id and one below the color variables' ids, 6982 to 6984.
        /// </summary>
        public const ushort MatrixId = 6981;

        /// <summary>
        /// This builds the identity matrix: element11, element22 and element33 get 1.0 and the
        /// other six get 0.0. The scattered order is harmless because each field is assigned
        /// exactly once.
        /// </summary>
        public Matrix3x3()
        {
            this.element11 = new TD64(1.0);
            this.element32 = new TD64(0.0);
            this.element12 = new TD64(0.0);
            this.element23 = new TD64(0.0);
            this.element31 = new TD64(0.0);
            this.element22 = new TD64(1.0);
            this.element13 = new TD64(0.0);
            this.element21 = new TD64(0.0);
            this.element33 = new TD64(1.0);
        }

        /// <summary>
        /// The arguments come in row-major order, a11 to a33. The body assigns them out of
        /// sequence, which changes nothing since each argument goes to its matching field.
        /// </summary>
        public Matrix3x3(TD64 a11, TD64 a12, TD64 a13, TD64 a21, TD64 a22, TD64 a23, TD64 a31, TD64 a32, TD64 a33)
        {
            this.element11 = a11;
            this.element31 = a31;
            this.element13 = a13;
            this.element22 = a22;
            this.element21 = a21;
            this.element23 = a23;
            this.element32 = a32;
            this.element12 = a12;
            this.element33 = a33;
        }

        public TD64 Element11
        {
            get
            {
                return this.element11;
            }
            set
            {
                this.element11 = value;
            }
        }

        public TD64 Element12
        {
            get
            {
                return this.element12;
            }
            set
            {
                this.element12 = value;
            }
        }

        public TD64 Element13
        {
            get
            {
                return this.element13;
            }
            set
            {
                this.element13 = value;
            }
        }

        public TD64 Element21
        {
            get
            {
                return this.element21;
            }
            set
            {
                this.element21 = value;
            }
        }

        public TD64 Element22
        {
            get
            {
                return this.element22;
            }
            set
            {
                this.element22 = value;
            }
        }

        public TD64 Element23
        {
            get
            {
                return this.element23;
            }
            set
            {
                this.element23 = value;
            }
        }

        public TD64 Element31
        {
            get
            {
                return this.element31;
            }
            set
            {
                this.element31 = value;
            }
        }

        public TD64 Element32
        {
            get
            {
                return this.element32;
            }
            set
            {
                this.element32 = value;
            }
        }

        public TD64 Element33
        {
            get
            {
                return this.element33;
            }
            set
            {
                this.element33 = value;
            }
        }

        public override ushort Variable_Id
        {
            get
            {
                return MatrixId;
            }
        }

        public override ushort Category
        {
            get
            {
                return 1;
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 27;
            }
        }

        /// <summary>
        /// A constant code for all instances keeps hashing consistent with Equals, because two
        /// matrices that Equals reports equal always hash alike.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            // Only an exact Matrix3x3 runtime type gets the element comparison; a subclass or any
            // other type is handed to base.Equals.
            if (obj.GetType() == typeof(Matrix3x3))
            {
                Matrix3x3 other = (Matrix3x3) obj;
                // This checks row by row from element11 to element33 and stops at the first
                // element that differs. Every element must be non-null, because each one has
                // Equals called on it.
                return (this.element11.Equals(other.element11) && (this.element12.Equals(other.element12) && (this.element13.Equals(other.element13) && (this.element21.Equals(other.element21) && (this.element22.Equals(other.element22) && (this.element23.Equals(other.element23) && (this.element31.Equals(other.element31) && (this.element32.Equals(other.element32) && this.element33.Equals(other.element33)))))))));
            }
            return base.Equals(obj);
        }

        /// <summary>
        /// The object casts make these reference null checks. Two nulls are equal; a null left with
        /// a non-null right is unequal; a non-null left calls Equals, which rejects a null right.
        /// </summary>
        public static bool operator ==(Matrix3x3 a, Matrix3x3 b)
        {
            if ((((object) a) == null) && (((object) b) == null))
            {
                return true;
            }
            return (((object) a) != null) && a.Equals(b);
        }

        public static bool operator !=(Matrix3x3 a, Matrix3x3 b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Reads nine TD64 values straight into the fields through out, in the order 11, 12, 13,
        /// 21, 22, 23, 31, 32, 33. The stream must therefore supply the elements row by row.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TD64>(reader, out this.element11);
                Globals.UnPack<TD64>(reader, out this.element12);
                Globals.UnPack<TD64>(reader, out this.element13);
                Globals.UnPack<TD64>(reader, out this.element21);
                Globals.UnPack<TD64>(reader, out this.element22);
                Globals.UnPack<TD64>(reader, out this.element23);
                Globals.UnPack<TD64>(reader, out this.element31);
                Globals.UnPack<TD64>(reader, out this.element32);
                Globals.UnPack<TD64>(reader, out this.element33);
                // Set only after all nine reads return normally, so Complete means every element
                // came from this stream.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // When a read throws, the elements read before it already hold their new values.
                // Parsed becomes Failed and the exception is rethrown to the caller.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
