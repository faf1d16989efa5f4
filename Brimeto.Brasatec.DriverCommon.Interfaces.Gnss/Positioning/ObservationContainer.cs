/*
 * Keeps an ordered list of observations and lets callers test for, fetch or replace them by their
 * ObservationType. Add and AddRange append without checking for duplicates. Merge removes the
 * first entry of the same type before appending, so mixing the two can leave several observations
 * of one type.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class ObservationContainer : IObservationContainer
    {
        readonly List<IObservation> _observations = new List<IObservation>();

        public ObservationContainer()
        {
        }

        public ObservationContainer(IEnumerable<IObservation> observations) : this()
        {
            AddRange(observations);
        }

        public void Add(IObservation observation)
        {
            _observations.Add(observation);
        }

        public void AddRange(IEnumerable<IObservation> observations)
        {
            _observations.AddRange(observations);
        }

        public bool HasObservation<TObservation>(ObservationType<TObservation> observationType) 
          where TObservation : IObservation
        {
          return _observations.Any(o => o.ObservationType == observationType);
        }

        public bool HasObservation(ObservationType observationType)
        {
          return _observations.Any(o => o.ObservationType == observationType);
        }

        public TObservation GetObservation<TObservation>(ObservationType<TObservation> observationType) where TObservation : IObservation
        {
            // Find returns null when nothing matches, and the cast passes that null through for
            // reference types. When several entries share the type, the earliest one added is
            // returned.
            return (TObservation)_observations.Find(o => o.ObservationType == observationType);
        }

        public IEnumerable<IObservation> GetObservations()
        {
            // Returns the live list rather than a copy, so later Add or Merge calls are visible to
            // holders, and changing the list while it is being enumerated makes List throw.
            return _observations;
        }


        public void Merge(IEnumerable<IObservation> newObservations)
        {
            foreach (var newObservation in newObservations)
            {
                // Only the first match is removed, and the new observation goes to the end, so
                // order shifts. For example, merging a new Epoch into [Epoch, MotionState] gives
                // [MotionState, Epoch]. Within one call, a later entry of the same type replaces
                // an earlier one.
                var oldObservation = _observations.FirstOrDefault(o => o.ObservationType == newObservation.ObservationType);
                // default(IObservation) is null, so this only skips the removal when no match was
                // found.
                if (oldObservation != default(IObservation))
                    _observations.Remove(oldObservation);
                _observations.Add(newObservation);
            }
        }
    }
}
