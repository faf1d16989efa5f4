/*
 * Minimum-elevation mask parameter whose value is limited to an inclusive range fixed at
 * construction. The value starts at the lower bound. The public setter rejects anything outside
 * the range with ArgumentOutOfRangeException. The constructor does not compare the two bounds: if
 * the minimum exceeds the maximum, every assignment throws.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites
{
    using System;
    using Brimeto.Brasatec.Interfaces;
    using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

    /// <summary>
    /// Base class for satellite mask parameter of type "ElevationMask".
    /// </summary>    
    public class SatelliteMaskParameterMinElevation : ISatelliteMaskParameterMinElevation
    {
        /// <summary>
        /// Construct an instance of this object
        /// </summary>
        /// <param name="minElevationMinimum"></param>
        /// <param name="minElevationMaximum"></param>
        public SatelliteMaskParameterMinElevation( double minElevationMinimum, double minElevationMaximum )
        {
            this.MinElevationMinimum = minElevationMinimum;
            this.MinElevationMaximum = minElevationMaximum;
            // Writes the field directly, not through the checking setter. The lower bound is the
            // starting value because it is always within the range.
            this.minElevation = minElevationMinimum;
        }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatelliteMaskParameter.Type"/>
        /// </summary>
        public SatelliteMaskParameterType Type
        {
            // Constant type tag, independent of the stored values.
            get { return SatelliteMaskParameterType.minElevation; }
        }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatelliteMaskParameterMinElevation.MinElevationMinimum"/> 
        /// </summary>
        public double MinElevationMinimum
        {
            get
            {
                return this.minElevationMinimum;
            }

            // Private setters mean the bounds cannot change after construction.
            private set
            {
                this.minElevationMinimum = value;
            }
        }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatelliteMaskParameterMinElevation.MinElevationMaximum"/> 
        /// </summary>
        public double MinElevationMaximum
        {
            get
            {
                return this.minElevationMaximum;
            }

            private set
            {
                this.minElevationMaximum = value;
            }
        }

        /// <summary>
        /// see <see cref="Interfaces.Gnss.Satellites.ISatelliteMaskParameterMinElevation.MinElevation" /> 
        /// </summary>
        public virtual double MinElevation
        {
            get
            {
                return this.minElevation;
            }

            set
            {
                // Both bounds are inclusive. With a minimum of 0 and a maximum of 90, assigning -1
                // throws here, 95 throws in the next branch, and 0 or 90 is accepted.
                if( value < this.MinElevationMinimum )
                {
                    // The message names the bound that was violated, formatted from the current
                    // limit.
                    throw new ArgumentOutOfRangeException( "value", string.Format( "value must be bigger or equal to {0}", this.MinElevationMinimum ) );
                }
                else if( value > this.MinElevationMaximum )
                {
                    throw new ArgumentOutOfRangeException( "value", string.Format( "value must be smaller or equal to {0}", this.MinElevationMaximum ) );
                }
                else
                {
                    this.minElevation = value;
                }
            }
        }

        #region Attributes

        /// <summary>
        /// Store the values of the parameter members.
        /// </summary>
        private double minElevation;

        /// <summary>
        /// The bounds are set only by the constructor and read by the MinElevation setter.
        /// </summary>
        private double minElevationMinimum;
        private double minElevationMaximum;

        #endregion
    }
}
