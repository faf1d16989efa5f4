/*
 * Reads the instrument's current angle and EDM settings and packages them as a total-station
 * accuracy value.
 */
namespace DeviceMessages
{
 
    using Brimeto.Brasatec.DriverCommon.Interfaces.InstrumentAccuracies;
    using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentAccuracies;
    using Brimeto.Brasatec.Interfaces.InstrumentAccuracies;

    internal class InstrumentAccuraciesAdapter : BrasatecInstrumentAccuraciesBase
    {
        private readonly InstrumentSensor sensor;

        public InstrumentAccuraciesAdapter(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        public override IInstrumentAccuracy GetAccuracy()
        {
            this.sensor.CheckConnected();
            double temperature;
            double atmosphericPressure;
            double angleError;
            double distanceError;
            // One call fills all four out values. They go to the accuracy object in the same
            // order: temperature, atmospheric pressure, angle error, distance error.
            this.sensor.Instrument.GetAngleAndEdmSettings(out temperature, out atmosphericPressure, out angleError, out distanceError);
            return new InstrumentAccuracyTotalStation(temperature, atmosphericPressure, angleError, distanceError);
        }
    }
}
