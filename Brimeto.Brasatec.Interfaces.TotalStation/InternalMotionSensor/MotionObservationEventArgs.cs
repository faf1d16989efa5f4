using System;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

namespace Brimeto.Brasatec.Interfaces.TotalStation.InternalMotionSensor
{
    /// <summary>
    /// Provides data for the <see cref="IBrasatecInternalMotionSensor.MotionObservationsReceived"/> event.
    /// </summary>
    public class MotionObservationEventArgs : EventArgs
    {
        /// <summary>
        /// The container is stored without a null check, unlike the idle and search event data, so
        /// handlers must allow for null.
        /// </summary>
        private readonly IObservationContainer m_observations;

        /// <summary>
        ///  Create the object with the given observations.
        /// </summary>
        /// <param name="observations">The observations that are caused by and detected from IMS.</param>
        public MotionObservationEventArgs(IObservationContainer observations)
        {
            m_observations = observations;
        }
       
        /// <summary>
        /// Gets the observation that are caused by and detected from IMS.
        /// </summary>
        /// <returns>The observations.</returns>
        public IObservationContainer GetObservations() 
        {
            // Returns the same container instance that was passed in, not a copy.
            return m_observations;
        }
    }
}
