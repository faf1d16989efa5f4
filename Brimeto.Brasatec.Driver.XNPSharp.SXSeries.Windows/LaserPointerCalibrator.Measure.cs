using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

namespace DeviceMessages
{
    internal partial class LaserPointerCalibrator
    {
        /// <summary>
        /// Measures angles and slope distance to the laser spot; throws when either is missing.
        /// </summary>
        private void GetMeasurement(out SphericalAngles sphericalAngles, out double distance)
        {
            IObservationContainer measurement = _sensor.Instrument.MeasureObservations(true, 0d, 0d);
            if (!measurement.HasObservation<IAngleObservation>() || !measurement.HasObservation<IDistanceObservation>())
            {
                throw new InvalidMeasurementException(measurement, false, false, false, false);
            }
            sphericalAngles = measurement.GetObservation<IAngleObservation>().Angles;
            distance = measurement.GetObservation<IDistanceObservation>().SlopeDistance;
        }
    }
}
