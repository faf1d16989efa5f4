using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    /// <summary>
    /// Provides data for the several search events e.g. <see cref="IBrasatecSearch.SearchObservationsReceived"/> event.
    /// </summary>
    public class SearchObservationsEventArgs : EventArgs
    {
        private readonly IObservationContainer m_observation;

        /// <summary>
        /// Initializes a new instance of the <see cref="SearchObservationsEventArgs"/> class with an observation of the search.
        /// </summary>
        /// <param name="observation">The observation e.g. with search and face information.</param>
        public SearchObservationsEventArgs(IObservationContainer observation)
        {
            // Null is rejected so GetObservation always returns a non-null container.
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
