using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    /// <summary>
    /// Provides data for the <see cref="IBrasatecMeasurement.MeasurementDataChanged"/> event.
    /// </summary>
    public class MeasureDataEventArgs : EventArgs
    {
        private readonly IObservationContainer m_observation;

        /// <summary>
        /// Initializes a new instance of the <see cref="MeasureDataEventArgs"/> class with the Observations.
        /// </summary>
        /// <param name="observation">The observations e.g. with EDM information.</param>
        public MeasureDataEventArgs(IObservationContainer observation)
        {
            // Null is rejected so handlers of measurement data always receive a container.
            if (observation == null)
            {
                throw new ArgumentNullException("observation");
            }

            m_observation = observation;
        }

        /// <summary>
        /// Returns the same container instance that was validated in the constructor.
        /// </summary>
        public IObservationContainer GetObservation()
        {
            return m_observation;
        }
    }
}
