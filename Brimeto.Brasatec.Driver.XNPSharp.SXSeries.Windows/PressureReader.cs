/*
 * Reads the current air pressure from the instrument on every call, after checking that the sensor
 * is connected.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces;

namespace DeviceMessages
{
    internal class PressureReader : BrasatecPressureBase
    {
        private readonly InstrumentSensor _sensor;

        public PressureReader(InstrumentSensor sensor)
        {
            _sensor = sensor;
        }

        public override double GetPressure()
        {
            _sensor.CheckConnected();
            return _sensor.Instrument.GetAirPressure();
        }
    }
}
