/*
 * Holds six lens distortion coefficients (symmetric terms of order 3, 5, 7 and 9, plus one row and
 * one column asymmetric term) as a device value type reported under type id 6923.
 * CameraIntrinsics2 embeds it, writing it through ToBinaryStream and reading it back with
 * Globals.UnPack, so the order of the six values here is part of that message's layout. Equals and
 * the operators compare the same six coefficients.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Data]
    class LensDistortion : DeviceValueType
    {
        private TD64 symmetric3;
        private TD64 symmetric5;
        private TD64 symmetric7;
        private TD64 symmetric9;
        private TD64 asymmetricRow;
        private TD64 asymmetricCol;
        public const ushort LensDistortionTypeId = 6923;
        /// <summary>
        /// Sets every coefficient to zero. The first goes straight to its field and the rest go
        /// through setters that only assign, so the effect is the same.
        /// </summary>
        public LensDistortion()
        {
            symmetric3 = new TD64(0d);
            Symmetric5 = new TD64(0d);
            Symmetric7 = new TD64(0d);
            Symmetric9 = new TD64(0d);
            AsymmetricRow = new TD64(0d);
            AsymmetricCol = new TD64(0d);
        }

        /// <summary>
        /// Assigns the six arguments in parameter order, which matches both the declaration order
        /// and the serialization order.
        /// </summary>
        public LensDistortion(TD64 symmetric3, TD64 symmetric5, TD64 symmetric7, TD64 symmetric9, TD64 asymmetricRow, TD64 asymmetricCol)
        {
            this.symmetric3 = symmetric3;
            this.Symmetric5 = symmetric5;
            this.Symmetric7 = symmetric7;
            this.Symmetric9 = symmetric9;
            this.AsymmetricRow = asymmetricRow;
            this.AsymmetricCol = asymmetricCol;
        }

        public TD64 Symmetric3
        {
            get => this.symmetric3;
            set => this.symmetric3 = value;
        }

        public TD64 Symmetric5
        {
            get => this.symmetric5;
            set => this.symmetric5 = value;
        }

        public TD64 Symmetric7
        {
            get => this.symmetric7;
            set => this.symmetric7 = value;
        }
        public TD64 Symmetric9
        {
            get => this.symmetric9;
            set => this.symmetric9 = value;
        }
        public TD64 AsymmetricRow
        {
            get => this.asymmetricRow;
            set => this.asymmetricRow = value;
        }
        public TD64 AsymmetricCol
        {
            get => this.asymmetricCol;
            set => this.asymmetricCol = value;
        }

        public override ushort Type_Id { get { return LensDistortionTypeId; } }

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Requires the runtime type to be exactly LensDistortion; any other type defers to the
        /// base Equals. The six coefficients are then compared in declaration order, and the first
        /// mismatch returns false.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (obj.GetType() != typeof(LensDistortion))
            {
                return base.Equals(obj);
            }

            LensDistortion other = (LensDistortion)obj;
            if (!this.symmetric3.Equals((object)other.symmetric3))
            {
                return false;
            }

            if (!this.symmetric5.Equals((object)other.symmetric5))
            {
                return false;
            }

            if (!this.symmetric7.Equals((object)other.symmetric7))
            {
                return false;
            }

            if (!this.symmetric9.Equals((object)other.symmetric9))
            {
                return false;
            }

            if (!this.asymmetricRow.Equals((object)other.asymmetricRow))
            {
                return false;
            }

            if (!this.asymmetricCol.Equals((object)other.asymmetricCol))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Two nulls are equal and one null is not, with the object casts avoiding recursion into
        /// this operator; otherwise Equals decides.
        /// </summary>
        public static bool operator ==(LensDistortion a, LensDistortion b)
        {
            if ((object)a == null || (object)b == null)
                return (object)a == null && (object)b == null;
            return a.Equals((object)b);
        }

        public static bool operator !=(LensDistortion a, LensDistortion b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes the six coefficients through their properties in declaration order. Because
        /// CameraIntrinsics2 embeds these bytes inline, changing this order shifts every field
        /// written after the distortion block.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                Symmetric3.ToBinaryStream(writer);
                Symmetric5.ToBinaryStream(writer);
                Symmetric7.ToBinaryStream(writer);
                Symmetric9.ToBinaryStream(writer);
                AsymmetricRow.ToBinaryStream(writer);
                AsymmetricCol.ToBinaryStream(writer);
            }
            catch (System.Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// These six auto-properties are separate from the coefficient fields above. Each starts
        /// from a parameterless TD64 and takes no part in Equals, the operators or ToBinaryStream.
        /// </summary>
        public TD64 thirdOrderRadial { get; set; } = new TD64();

        public TD64 thirdOrderTan { get; set; } = new TD64();

        public TD64 fourthOrderTwist { get; set; } = new TD64();

        public TD64 fifthOrderRadial { get; set; } = new TD64();

        public TD64 fifthOrderTan { get; set; } = new TD64();

        public TD64 fifthOrderTwist { get; set; } = new TD64();
    }
}
