using System;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.Observations;

    /// <summary>
    /// Upper and lower limit of directional standard deviation.
    /// </summary>
    public class MeasurementParameterDirectionalPrecision : Brasatec.IMeasurementParameterDirectionalPrecision
    {
        private double _standardDeviation;
        private double _standardDeviationMin;
        private double _standardDeviationMax;

        /// <summary>
        /// Constructor for instantiating a measurement parameter.
        /// </summary>
        /// <param name="standardDeviation">Directional standard deviation.</param>
        /// <param name="standardDeviationMinLimit">Directional standard deviation minimal limit.</param>
        /// <param name="standardDeviationMaxLimit">Directional standard deviation maximal limit.</param>
        public MeasurementParameterDirectionalPrecision(double standardDeviation, double standardDeviationMinLimit, double standardDeviationMaxLimit)
        {
            // The limits must be assigned before StandardDeviation, because its setter checks
            // against them. With the order swapped, both limits would still be 0, so any nonzero
            // value would throw.
            StandardDeviationMinLimit = standardDeviationMinLimit;
            // The limits are not checked against each other. If min is greater than max, every
            // value fails one of the two checks and the constructor always throws.
            StandardDeviationMaxLimit = standardDeviationMaxLimit;
            StandardDeviation = standardDeviation;
        }

        /// <summary>Gets the measurement parameter type. </summary>
        // DirectionalPrecision is always the same
        public Brasatec.MeasurementParameterType Type { get { return Brasatec.MeasurementParameterType.DirectionalPrecision; } }

        /// <summary>Directional standard deviation.</summary>
        public double StandardDeviation
        {
            get { return _standardDeviation; }
            set
            {
                // Bounds are inclusive, so a value equal to either limit is accepted. For example,
                // with limits 0.001 and 0.01, 0.01 passes and 0.0101 throws.
                if (value > StandardDeviationMaxLimit)
                    throw new ArgumentOutOfRangeException("MeasurementParameterDirectionalPrecision", 
                        String.Format("Standard deviation ({0} m) must not be bigger than standard deviation maximum ({1} m).", value, StandardDeviationMaxLimit));
                // NaN fails both comparisons, so it passes both checks and is stored.
                if (value < StandardDeviationMinLimit)
                    throw new ArgumentOutOfRangeException("MeasurementParameterDirectionalPrecision",
                        String.Format("Standard deviation ({0} m) must not be smaller than standard deviation minimum ({1} m).", value, StandardDeviationMinLimit));

                // Reached only after both checks pass, so a rejected value leaves the previous
                // standard deviation in place.
                _standardDeviation = value;
            }
        }

        /// <summary>Directional standard deviation minimal limit.</summary>
        public double StandardDeviationMinLimit
        {
            // The limits have private setters and are fixed once built, so the range a later
            // StandardDeviation assignment is checked against never changes.
            get { return _standardDeviationMin; }
            private set { _standardDeviationMin = value; }
        }

        /// <summary>Directional standard deviation maximal limit.</summary>
        public double StandardDeviationMaxLimit
        {
            get { return _standardDeviationMax;}
            private set { _standardDeviationMax = value;}
        }
    }
}
