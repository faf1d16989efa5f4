using System;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    /// <summary>
    /// Distance standard deviation measurement parameter.
    /// </summary>
    public class MeasurementParameterDistancePrecision : Brasatec.Interfaces.TotalStation.Observations.IMeasurementParameterDistancePrecision
    {
        #region Fields
        /// <summary>
        /// Distance standard deviation value in meters. 
        /// </summary>
        private double _standardDeviation;
        
        /// <summary>
        /// Minimum standard deviation limit in meters. 
        /// </summary>
        private double _standardDeviationMinLimit;

        /// <summary>
        /// Maximum standard deviation limit in meters.
        /// </summary>
        private double _standardDeviationMaxLimit;
        #endregion
        
        #region Constructors and destructor
        /// <summary>
        /// Initializes class instance of <see cref="MeasurementParameterDistancePrecision"/> 
        /// </summary>
        /// <param name="standardDeviation">Distance standard deviation value in meters.</param>
        /// <param name="standardDeviationMinLimit">Minimum standard deviation limit in meters.</param> 
        /// <param name="standardDeviationMaxLimit">Maximum standard deviation limit in meters.</param> 
        public MeasurementParameterDistancePrecision(double standardDeviation, double standardDeviationMinLimit, double standardDeviationMaxLimit)
        {
            // Limits are assigned first so the property checks have bounds. The initial deviation
            // goes straight to the field, so it is never validated against them and callers must
            // pass an in-range value themselves.
            StandardDeviationMinLimit = standardDeviationMinLimit;
            StandardDeviationMaxLimit = standardDeviationMaxLimit;
            _standardDeviation = standardDeviation;
        }

        #endregion
        #region Properties
        /// <inheritdoc />
        public MeasurementParameterType Type
        {
            // Reports the standard deviation type even though the class is named for distance
            // precision; code that dispatches on Type must match this value.
            get { return MeasurementParameterType.MeasurementParameterStandardDeviation; }
        }
        
        /// <inheritdoc />
        public virtual double StandardDeviation
        {
            get { return _standardDeviation; }
            set
            {
                // Comparisons use doubles, so NaN fails both tests and is stored. Equal to a limit
                // is accepted, e.g. min 0.001, max 0.01, value 0.01 is allowed.
                if (value > StandardDeviationMaxLimit)
                {
                    throw new ArgumentOutOfRangeException(nameof(MeasurementParameterDistancePrecision), string.Format("Standard deviation ({0} m) must not be bigger than standard deviation maximum ({1} m).", value, StandardDeviationMaxLimit));
                }

                if (value < StandardDeviationMinLimit)
                {
                    throw new ArgumentOutOfRangeException(nameof(MeasurementParameterDistancePrecision), string.Format("Standard deviation ({0} m) must not be smaller than standard deviation minimum ({1} m).", value, StandardDeviationMinLimit));
                }

                // Reached only when the value passed both checks; a throw leaves the old deviation
                // in place.
                _standardDeviation = value;
            }
        }

        /// <inheritdoc />
        public double StandardDeviationMinLimit
        {
            get { return _standardDeviationMinLimit; }
            // Private setters keep the range fixed for the instance's lifetime.
            private set {_standardDeviationMinLimit = value; }
        }

        /// <inheritdoc />
        public double StandardDeviationMaxLimit
        {
            get { return _standardDeviationMaxLimit; }
            private set { _standardDeviationMaxLimit = value; }
        }
        #endregion
    }
}
