/*
 * Carries a tracking measurement, or the error that made it invalid, to event handlers;
 * GetMeasurement throws the stored exception when there is one instead of returning the
 * measurement.
 */
using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public class TrackingObservationsEventArgs : EventArgs
    {
        private readonly IObservationContainer measurement;
        private readonly InvalidTrackingObservationsException exception;
        public TrackingObservationsEventArgs(IObservationContainer measurement, InvalidTrackingObservationsException exception)
        {

            // The measurement is required even when an exception is given, while the exception may
            // be null to mark a valid measurement.
            if (measurement == null)
                throw new ArgumentNullException("Measurement");

            this.measurement = measurement;
            this.exception = exception;
        }

        public IObservationContainer GetMeasurement()
        {
            // Every call throws the same stored instance, so a handler cannot reach the
            // measurement while an exception is present.
            if (exception != null)
                throw exception;
            return measurement;
        }


    }
}
