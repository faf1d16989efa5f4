using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    /// <summary>
    ///     Holds the measurement settings.
    /// </summary>
    public class MeasurementSettings
    {
        private MeasurementType m_measurementType;
        /// <summary>
        /// Defaults to an empty sequence so that MeasurementParameters is never null when the
        /// single-argument constructor is used.
        /// </summary>
        private readonly IEnumerable<IMeasurementParameter> m_measurementParameters = Enumerable.Empty<IMeasurementParameter>();

        /// <summary>
        /// Initializes a new instance of the <see cref="MeasurementSettings"/> class with the type of measurements.
        /// </summary>
        /// <param name="measurementType">The type of measurement.</param>
        public MeasurementSettings(MeasurementType measurementType)
        {
            MeasurementType = measurementType;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="MeasurementSettings"/> class with the type of measurements
        /// and optional parameters such as: MeasurementAccuracy, NumMeasurements, MeasurementInterval.
        /// </summary>
        /// <param name="measurementType">The type of measurement.</param>
        /// <param name="parameters">Optional measurement parameters.</param>
        /// <exception cref="System.ArgumentException">Thrown when the parameters are invalid.</exception>
        public MeasurementSettings(MeasurementType measurementType, IEnumerable<IMeasurementParameter> parameters) 
            : this(measurementType)
        {
            // The exception names "Parameters" with a capital P, while the duplicate check below
            // names "parameters".
            if (parameters == null)
            {
                throw new ArgumentNullException("Parameters");
            }

            // Materialized once so the sequence is enumerated a single time and later changes to
            // the caller's source do not alter the stored parameters.
            var measurementParameters = parameters.ToArray();

            // Each parameter type may occur at most once. For example, two entries of the same
            // Type give 1 distinct against a count of 2, which is rejected. An empty array passes.
            if (measurementParameters.Select(p => p.Type).Distinct().Count() != measurementParameters.Count())
            {
                throw new ArgumentException("Only one parameter per IMeasurementParameterType allowed.", "parameters");
            }

            // The array is stored only after validation, so a rejected call leaves no partial
            // state.
            m_measurementParameters = measurementParameters;
        }

        /// <summary>
        /// Gets the measurement type used.
        /// </summary>
        public MeasurementType MeasurementType
        {
            get { return m_measurementType; }
            private set { m_measurementType = value; }
        }

        /// <summary>
        /// Gets all measurement parameters.
        /// </summary>
        public IEnumerable<IMeasurementParameter> MeasurementParameters
        {
            get { return m_measurementParameters; }
        }
    }
}
