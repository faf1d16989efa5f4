using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    /// <summary>
    /// Provides the observations of the instrument in idle state.
    /// </summary>
    public class IdleDataChangedEventArgs : EventArgs
    {
        private readonly IObservationContainer m_observationContainer;

        /// <summary>
        /// Initializes a new instance of the <see cref="IdleDataChangedEventArgs"/> class with the Observations.
        /// </summary>
        /// <param name="observationContainer">The observations e.g. with incline and face information.</param>
        public IdleDataChangedEventArgs(IObservationContainer observationContainer)
        {
            // Rejects null up front so handlers can always call GetObservationContainer without a
            // null check.
            if (observationContainer == null)
            {
                throw new ArgumentNullException("observationContainer");
            }

            m_observationContainer = observationContainer;
        }

        /// <summary>
        /// Returns the same container instance that was validated in the constructor.
        /// </summary>
        public IObservationContainer GetObservationContainer()
        {
            return m_observationContainer;
        }
    }
}
