/*
 * Holds a horizontal search angle that must stay within a range fixed at construction. The
 * constructor stores both bounds and starts the angle at the minimum. After that, the public
 * setter rejects any value outside the inclusive range, and the bounds themselves can no longer
 * change.
 */
using System;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search
{
    /// <summary>
    /// Class for a SearchParameterHorizontalAngle.
    /// See <see cref="ISearchParameterHorizontalAngle"/>
    /// </summary>
    public class SearchParameterHorizontalAngle : ISearchParameterHorizontalAngle
    {
        private double horizontalAngle;
        private double horizontalAngleMinimum;
        private double horizontalAngleMaximum;

        /// <summary>
        /// Constructor to set the minimum and maximum value
        /// </summary>
        public SearchParameterHorizontalAngle(double horizontalAngleMinimum, double horizontalAngleMaximum)
        {
            // Bounds are written before the angle because the starting value is read back from
            // HorizontalAngleMinimum.
            HorizontalAngleMinimum = horizontalAngleMinimum;
            HorizontalAngleMaximum = horizontalAngleMaximum;
            // Writing the field directly skips the setter's range checks, so the start value is
            // stored without validation.
            this.horizontalAngle = HorizontalAngleMinimum;
        }

        /// <summary>
        /// Type of the parameter
        /// See <see cref="ISearchParameter"/>
        /// </summary>
        public SearchParameterType Type
        {
            get
            {
                return SearchParameterType.HorizontalAngle;
            }
        }

        /// <summary>
        /// Horizontal angle to look for.
        /// </summary>
        public virtual double HorizontalAngle
        {
            get
            {
                return this.horizontalAngle;
            }

            set
            {
                // Both checks are inclusive: with minimum -1 and maximum 1, the values -1 and 1
                // are stored, 1.5 fails here and -2 fails the next check. If the minimum exceeds
                // the maximum, every value fails one of the two checks.
                if (value > HorizontalAngleMaximum)
                {
                    throw new ArgumentOutOfRangeException("value", string.Format("Value ({0} rad) must not be bigger than horizontal angle maximum ({1} rad).", value, HorizontalAngleMaximum));
                }

                if (value < HorizontalAngleMinimum)
                {
                    throw new ArgumentOutOfRangeException("value", string.Format("Value ({0} rad) must not be smaller than horizontal angle minimum ({1} rad).", value, HorizontalAngleMinimum));
                }

                this.horizontalAngle = value;
            }
        }

        /// <summary>
        /// Minimum value for the horizontal angle.
        /// </summary>
        public double HorizontalAngleMinimum
        {
            get
            {
                return this.horizontalAngleMinimum;
            }

            // The private setter fixes the bounds once the constructor returns, so the accepted
            // range never changes under a stored angle.
            private set
            {
                this.horizontalAngleMinimum = value;
            }
        }

        /// <summary>
        /// Maximum value for the horizontal angle.
        /// </summary>
        public double HorizontalAngleMaximum
        {
            get
            {
                return this.horizontalAngleMaximum;
            }

            private set
            {
                this.horizontalAngleMaximum = value;
            }
        }
    }
}
