/*
 * Holds four TD64 measurement thresholds and sends them as one variable, identified by a fixed
 * variable id, category and interface id. Both constructors assign through the properties; the
 * parameterless one fills in defaults. Equals compares the four values field by field, and the ==
 * and != operators go through Equals after reference and null checks. ToBinaryStream writes the
 * four values in a fixed order.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

using SA = System.Diagnostics;


namespace DeviceMessages
{
    /// <summary>
    /// Measurement Limits
    /// </summary>
    [Variable]
    internal class MeasurementLimits : VariableType
    {
        /// <summary>
        /// Contructor
        /// Initialize all items in collection class
        /// </summary>
        public MeasurementLimits()
            : base()
        {
            // Defaults, in the units noted on the properties: a moving limit of 0.0001 deg, a
            // distance-valid limit of 0.007 m, and distances from 1.0 m up to 100.0 m.
            this.MovingLimit = new TD64(0.0001);
            this.DistanceValidLimit = new TD64(0.007);
            this.MaxDistance = new TD64(100.0);
            this.MinDistance = new TD64(1.0);
        }

        /// <summary>
        /// Constructor
        /// Initialize all items in collection class
        /// </summary>
        public MeasurementLimits(
            TD64 isMovingLimit,
            TD64 isDistanceValidLimit,
            TD64 maxDistance,
            TD64 minDistance
            )
            : base()
        {
            // Values are stored as given, with no check that minDistance is below maxDistance or
            // that any limit is positive.
            this.MovingLimit = isMovingLimit;
            this.DistanceValidLimit = isDistanceValidLimit;
            this.MaxDistance = maxDistance;
            this.MinDistance = minDistance;
        }

        private TD64 movingLimit;
        private TD64 distanceValidLimit;
        private TD64 maxDistance;
        private TD64 minDistance;

        /// <summary>
        /// Moving Limit [Deg]
        /// </summary>
        public TD64 MovingLimit
		{
            get { return (this.movingLimit); }
            set { this.movingLimit = (value); }
        }

        /// <summary>
        /// Distance Valid Limit [m]
        /// </summary>
        public TD64 DistanceValidLimit
		{
            get { return (this.distanceValidLimit); }
            set { this.distanceValidLimit = (value); }
        }

        /// <summary>
        /// Max Distance [m]
        /// </summary>
        public TD64 MaxDistance
		{
            get { return (this.maxDistance); }
            set { this.maxDistance = (value); }
        }

        /// <summary>
        /// Min Distance [m]
        /// </summary>
        public TD64 MinDistance
		{
            get { return (this.minDistance); }
            set { this.minDistance = (value); }
        }

		public const System.UInt16 VariableIdValue = 9729;

		/// <summary>
		/// Variable Id
		/// </summary>
		public override System.UInt16 Variable_Id
		{
			get { return MeasurementLimits.VariableIdValue; }
		}

		/// <summary>
		/// Category
		/// </summary>
		public override System.UInt16 Category
		{
			get { return 64; }
		}

		/// <summary>
		/// Interface Id
		/// </summary>
		public override System.Byte Func_InterfaceId
		{
			get { return 38; }
		}

        /// <summary>
        /// Returns the same value for every instance, so two objects that Equals reports as equal
        /// always share a hash code, whatever their fields hold.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == (null)) { return false; }
            // An object of any other runtime type, including a subclass, is not compared field by
            // field but is passed to the base Equals.
            if (obj.GetType() != typeof(MeasurementLimits)) { return base.Equals(obj); }
            MeasurementLimits other = (MeasurementLimits)obj;
            // Returns false at the first field that differs, so the result is true only when all
            // four fields match.
            if (!this.movingLimit.Equals(other.movingLimit)) { return false; }
            if (!this.distanceValidLimit.Equals(other.distanceValidLimit)) { return false; }
            if (!this.maxDistance.Equals(other.maxDistance)) { return false; }
            if (!this.minDistance.Equals(other.minDistance)) { return false; }
            return true;
        }

        public static bool operator ==(MeasurementLimits left, MeasurementLimits right)
        {
            // The same reference, including both sides null, counts as equal; exactly one null
            // counts as unequal; any other pair falls through to the field comparison in Equals.
            if ((object)left == (object)right) { return true; }
            if ((object)left == null || (object)right == null) { return false; }
            return left.Equals(right);
        }

        public static bool operator !=(MeasurementLimits left, MeasurementLimits right)
        {
            return !(left == right);
        }

        /// <summary>
        /// To Binary Stream
        /// </summary>
        /// <param name="writer">Binary Writer</param>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
                
				// The order movingLimit, distanceValidLimit, maxDistance, minDistance is the byte
				// layout; swapping any two lines changes what a reader of the stream gets.
				this.movingLimit.ToBinaryStream(writer);
				this.distanceValidLimit.ToBinaryStream(writer);
				this.maxDistance.ToBinaryStream(writer);
				this.minDistance.ToBinaryStream(writer);
                
			}
			catch (Exception ex)
			{
                
                // Rethrows the same exception, keeping its original stack trace.
                throw;
			}
		}



    }
}
