using System;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search
{
    /// <summary>
    /// Class to setup parameters for a scan and search task.
    /// See <see cref="ISearchParameterAbsoluteAngles"/>
    /// </summary>
    public class SearchParameterAbsoluteAngles : ISearchParameterAbsoluteAngles
    {
        private double horizontalStartAngle;
        private double horizontalStopAngle;
        private double verticalAngle;

        /// <summary>
        /// Constructor to set the different parameters.
        /// </summary>
        public SearchParameterAbsoluteAngles(double horizontalStartAngle, double horizontalStopAngle, double verticalAngle)
        {
            // None of the three angles is range checked, here or in the setters, so any double
            // including NaN or infinity is kept.
            this.horizontalStartAngle = horizontalStartAngle;
            this.horizontalStopAngle = horizontalStopAngle;
            this.verticalAngle = verticalAngle;
        }

        /// <summary>
        /// Type of the parameter
        /// See <see cref="ISearchParameter"/>
        /// </summary>
        public SearchParameterType Type
        {
            get
            {
                return SearchParameterType.AbsoluteAngles;
            }
        }

        /// <summary>
        /// The horizontal start angle of a search.
        /// </summary>
        public virtual double HorizontalStartAngle
        {
            get
            {
                return this.horizontalStartAngle;
            }

            // Start and stop are set independently and never compared, so a start greater than
            // stop is accepted as is.
            set
            {
                this.horizontalStartAngle = value;
            }
        }

        /// <summary>
        /// The horizontal stop angle of a search.
        /// </summary>
        public virtual double HorizontalStopAngle
        {
            get
            {
                return this.horizontalStopAngle;
            }

            set
            {
                this.horizontalStopAngle = value;
            }
        }

        /// <summary>
        /// The vertical angle of a search.
        /// </summary>
        public virtual double VerticalAngle
        {
            get
            {
                return this.verticalAngle;
            }

            set
            {
                this.verticalAngle = value;
            }
        }
    }
}
