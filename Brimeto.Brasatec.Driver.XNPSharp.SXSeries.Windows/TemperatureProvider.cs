/*
 * Answers temperature requests by returning the instrument's GetTiltY value after calling the
 * shared sensor's connection check, with no command bracket or caching around the read.
 */
namespace DeviceMessages
{
    using Brimeto.Brasatec.DriverCommon.Interfaces;

    internal class TemperatureProvider : BrasatecTemperatureBase
    {
        private readonly InstrumentSensor sensor;

        public TemperatureProvider(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        /// <inheritdoc />
        public override double GetTemperature()
        {
            this.sensor.CheckConnected();
            return this.sensor.Instrument.GetTiltY();
        }
    }
}
