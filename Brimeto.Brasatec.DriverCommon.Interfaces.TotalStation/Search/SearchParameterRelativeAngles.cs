using System;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search
{
    /// <summary>
    /// Class to setup parameters for a scan and search task.
    /// See <see cref="ISearchParameterRelativeAngles"/>
    /// </summary>
    public class SearchParameterRelativeAngles : ISearchParameterRelativeAngles
    {
        private double horizontalAngle;
        private double verticalAngle;
        private double verticalAngleMinimum;
        private double verticalAngleMaximum;
        private double horizontalAngleMinimum;
        private double horizontalAngleMaximum;

        /// <summary>
        /// Constructor to set the minimum and maximum value for vertical and horizontal angles.
        /// </summary>
        public SearchParameterRelativeAngles(
            double verticalAngleMinimum,
            double verticalAngleMaximum,
            double horizontalAngleMinimum,
            double horizontalAngleMaximum)
        {
            // All four bounds must be set before the angles, which start at their minimums.
            VerticalAngleMinimum = verticalAngleMinimum;
            VerticalAngleMaximum = verticalAngleMaximum;
            HorizontalAngleMinimum = horizontalAngleMinimum;
            HorizontalAngleMaximum = horizontalAngleMaximum;
            // The fields are written directly, skipping the range checks; the minimum lies in
            // range unless a minimum exceeds its maximum.
            this.verticalAngle = VerticalAngleMinimum;
            // Horizontal and vertical ranges are independent; no combined check is made.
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
                return SearchParameterType.RelativeAngles;
            }
        }

        /// <summary>
        /// The horizontal angle in which the search should be performed.
        /// </summary>
        public virtual double HorizontalAngle
        {
            get
            {
                return this.horizontalAngle;
            }

            set
            {
                // Both bounds are inclusive: with a range of -1 to 1 rad, exactly 1 is accepted
                // and 1.01 throws.
                if (value > HorizontalAngleMaximum)
                {
                    throw new ArgumentOutOfRangeException("value", string.Format("Value ({0} rad) must not be bigger than horizontal angle maximum ({1} rad).", value, HorizontalAngleMaximum));
                }

                // NaN fails both comparisons and is therefore stored without an exception.
                if (value < HorizontalAngleMinimum)
                {
                    throw new ArgumentOutOfRangeException("value", string.Format("Value ({0} rad) must not be smaller than horizontal angle minimum ({1} rad).", value, HorizontalAngleMinimum));
                }

                this.horizontalAngle = value;
            }
        }

        /// <summary>
        /// The vertical angle in which the search should be performed.
        /// </summary>
        public virtual double VerticalAngle
        {
            get
            {
                return this.verticalAngle;
            }

            set
            {
                // The vertical range is checked the same way, maximum first, so an inverted range
                // reports the maximum message.
                if (value > VerticalAngleMaximum)
                {
                    throw new ArgumentOutOfRangeException("value", string.Format("Value ({0} rad) must not be bigger than vertical angle maximum ({1} rad).", value, VerticalAngleMaximum));
                }

                if (value < VerticalAngleMinimum)
                {
                    throw new ArgumentOutOfRangeException("value", string.Format("Value ({0} rad) must not be smaller than vertical angle minimum ({1} rad).", value, VerticalAngleMinimum));
                }

                this.verticalAngle = value;
            }
        }

        /// <summary>
        /// The minimum value in which the user can enter a vertical angle.
        /// </summary>
        public double VerticalAngleMinimum
        {
            get
            {
                return this.verticalAngleMinimum;
            }

            // Bounds are fixed after construction, so the setters always validate against the
            // constructor's values.
            private set
            {
                this.verticalAngleMinimum = value;
            }
        }

        /// <summary>
        /// The maximum value in which the user can enter a vertical angle.
        /// </summary>
        public double VerticalAngleMaximum
        {
            get
            {
                return this.verticalAngleMaximum;
            }

            private set
            {
                this.verticalAngleMaximum = value;
            }
        }

        /// <summary>
        /// The minimum value in which the user can enter a horizontal angle.
        /// </summary>
        public double HorizontalAngleMinimum
        {
            get
            {
                return this.horizontalAngleMinimum;
            }

            private set
            {
                this.horizontalAngleMinimum = value;
            }
        }

        /// <summary>
        /// The maximum value in which the user can enter a horizontal angle.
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
