/*
 * Stores a snapshot of observations and lets callers look one up by type. The constructor copies
 * the given sequence into a private list that nothing later adds to or removes from, so Count
 * stays at the copied number. GetObservation returns the first entry in list order that is a T,
 * while HasObservation only reports whether any entry is one.
 */
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    /// <summary>
    /// Class which can be used as an observations container.
    /// </summary>
    public class ObservationContainer : Brasatec.Interfaces.TotalStation.Observations.IObservationContainer
    {
        #region Fields

        /// <summary>
        /// List of observations
        /// </summary>
        private readonly List<Brasatec.Interfaces.TotalStation.Observations.IObservation> _observations;

        #endregion

        #region Constructors
        /// <summary>
        /// <inheritdoc cref="ObservationContainer"/>
        /// </summary>
        /// <param name="observations">Collection of current observations.</param>
        public ObservationContainer(IEnumerable<Brasatec.Interfaces.TotalStation.Observations.IObservation> observations)
        {
            // A null sequence throws here. Null elements are kept and counted in Count, but they
            // never match T.
            _observations = new List<Brasatec.Interfaces.TotalStation.Observations.IObservation>(observations);
        }

        #endregion

        #region Methods

        /// <inheritdoc />
        public T GetObservation<T>() where T : Brasatec.Interfaces.TotalStation.Observations.IObservation
        {
            foreach (var observation in _observations)
            {
                if (observation is T)
                {
                    return (T)observation;
                }
            }

            // If nothing matches, the result is null when T is a reference type, so HasObservation
            // is needed to tell absence apart.
            return default(T);
        }

        /// <inheritdoc />
        public bool HasObservation<T>() where T : Brasatec.Interfaces.TotalStation.Observations.IObservation
        {
            return _observations.OfType<T>().Any();
        }
        #endregion

        #region Properties

        /// <inheritdoc />
        public int Count => _observations.Count;

        #endregion
    }
}
