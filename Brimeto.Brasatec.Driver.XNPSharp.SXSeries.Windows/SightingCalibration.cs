namespace DeviceMessages
{
    using System;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// TypeId = 1026.
    /// </summary>
    [Data]
    internal class SightingCalibration : DeviceValueType
    {
        /// <summary>
        /// Defines the type_id.
        /// </summary>
        public const ushort TypeIdCode = 1026;
        /// <summary>
        /// The first two fields have the same names and types as in AlignmentOffsets, but this is a
        /// separate type with its own type id.
        /// </summary>
        private TD64 m_sightingOffset;
        private TD64 m_trunnionOffset;
        private TD64 m_crossCouplingXx;
        private TD64 m_crossCouplingXy;
        private TD64 m_crossCouplingYx;
        private TD64 m_crossCouplingYy;

        /// <summary>
        /// Initializes a new instance of the SightingCalibration class.
        /// </summary>
        public SightingCalibration()
        {
            // The four cross-coupling defaults form a 2x2 identity matrix: Xx and Yy are 1, and Xy
            // and Yx are 0.
            m_sightingOffset = new TD64(0d);
            m_trunnionOffset = new TD64(0d);
            // A default of 0 here instead of 1 would make the default matrix all zeros, unlike the
            // identity the defaults now form.
            m_crossCouplingXx = new TD64(1d);
            m_crossCouplingXy = new TD64(0d);
            m_crossCouplingYx = new TD64(0d);
            m_crossCouplingYy = new TD64(1d);
        }

        /// <summary>
        /// Initializes a new instance of the SightingCalibration class with specific values.
        /// </summary>
        public SightingCalibration(TD64 sightingOffset, TD64 trunnionOffset, TD64 crossCouplingXx, TD64 crossCouplingXy, TD64 crossCouplingYx, TD64 crossCouplingYy)
        {
            // The constructor does not apply the identity defaults; every value, including each
            // matrix term, comes from the caller.
            m_sightingOffset = sightingOffset;
            m_trunnionOffset = trunnionOffset;
            m_crossCouplingXx = crossCouplingXx;
            m_crossCouplingXy = crossCouplingXy;
            m_crossCouplingYx = crossCouplingYx;
            m_crossCouplingYy = crossCouplingYy;
        }

        /// <summary>
        /// Gets or sets the SightingOffset.
        /// </summary>
        public TD64 SightingOffset
        {
            get { return m_sightingOffset; }
            set { m_sightingOffset = value; }
        }

        /// <summary>
        /// Gets or sets the TrunnionOffset.
        /// </summary>
        public TD64 TrunnionOffset
        {
            get { return m_trunnionOffset; }
            set { m_trunnionOffset = value; }
        }

        /// <summary>
        /// Gets or sets the CrossCouplingXx.
        /// </summary>
        public TD64 CrossCouplingXx
        {
            get { return m_crossCouplingXx; }
            set { m_crossCouplingXx = value; }
        }

        /// <summary>
        /// Gets or sets the CrossCouplingXy.
        /// </summary>
        public TD64 CrossCouplingXy
        {
            get { return m_crossCouplingXy; }
            set { m_crossCouplingXy = value; }
        }

        /// <summary>
        /// Gets or sets the CrossCouplingYx.
        /// </summary>
        public TD64 CrossCouplingYx
        {
            get { return m_crossCouplingYx; }
            set { m_crossCouplingYx = value; }
        }

        /// <summary>
        /// Gets or sets the CrossCouplingYy.
        /// </summary>
        public TD64 CrossCouplingYy
        {
            get { return m_crossCouplingYy; }
            set { m_crossCouplingYy = value; }
        }

        /// <summary>
        /// Gets the unique ID for the class type.
        /// </summary>
        public override ushort Type_Id
        {
            // This value repeats TypeIdCode, and the two must be changed together.
            get { return 1026; }
        }

        /// <summary>
        /// Serves as a hash function for this type.
        /// </summary>
        /// <returns>
        /// An int that is the hash code for this type.
        /// </returns>
        public override int GetHashCode()
        {
            // Every instance returns the same hash, which stays consistent with Equals across all
            // six fields.
            int result = 0;
            return result;
        }

        /// <summary>
        /// Determines whether the specified object is equal to this instance.
        /// </summary>
        /// <param name="obj"> The object to compare. </param>
        /// <returns>
        /// A boolean that indicates whether the specified object equals this instance.
        /// </returns>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // Only the exact type is compared by value; any other type falls through to the base
            // comparison.
            if (obj.GetType() != typeof(SightingCalibration))
            {
                return base.Equals(obj);
            }

            SightingCalibration other = (SightingCalibration)obj;
            {
                // All six values must match, compared in declaration order, and the first mismatch
                // ends the comparison.
                if (!this.m_sightingOffset.Equals(other.m_sightingOffset))
                {
                    return false;
                }

                if (!this.m_trunnionOffset.Equals(other.m_trunnionOffset))
                {
                    return false;
                }

                if (!this.m_crossCouplingXx.Equals(other.m_crossCouplingXx))
                {
                    return false;
                }

                if (!this.m_crossCouplingXy.Equals(other.m_crossCouplingXy))
                {
                    return false;
                }

                if (!this.m_crossCouplingYx.Equals(other.m_crossCouplingYx))
                {
                    return false;
                }

                if (!this.m_crossCouplingYy.Equals(other.m_crossCouplingYy))
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Equality operator compare function.
        /// </summary>
        /// <param name="a"> The first operand. </param>
        /// <param name="b"> The second operand. </param>
        /// <returns>
        /// Boolean result of comparison.
        /// </returns>
        public static bool operator ==(SightingCalibration a, SightingCalibration b)
        {
            // special case null checks
            if (object.ReferenceEquals(a, null))
            {
                // Two null references are equal, and a null reference never equals an instance.
                return object.ReferenceEquals(b, null);
            }

            return a.Equals(b);
        }

        /// <summary>
        /// Not-Equality operator compare function.
        /// </summary>
        /// <param name="a"> The first operand. </param>
        /// <param name="b"> The second operand. </param>
        /// <returns>
        /// Boolean result of compare.
        /// </returns>
        public static bool operator !=(SightingCalibration a, SightingCalibration b)
        {
            return !(a == b);
        }
    }
}
