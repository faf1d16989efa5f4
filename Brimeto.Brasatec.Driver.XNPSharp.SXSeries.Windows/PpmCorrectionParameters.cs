/*
 * Provides the PPM correction inputs by reading the carrier wavelength and group refraction index
 * from the instrument, checking the sensor connection on every read.
 */
using System;
using Brimeto.Brasatec.DriverCommon.Interfaces;

namespace DeviceMessages
{
    
    internal class PpmCorrectionParameters : BrasatecPpmCorrectionParameterBase
    {
        private readonly InstrumentSensor _sensor;

        public PpmCorrectionParameters(InstrumentSensor sensor)
        {
            _sensor = sensor;
        }

        public override Double CarrierWaveLength
        {
            get
            {
                _sensor.CheckConnected();
                return _sensor.Instrument.CarrierWaveLength;
            }
        }

        public override Double RefractiveIndex
        {
            get
            {
                _sensor.CheckConnected();
                // The refractive index reported here is the instrument's group refraction index.
                return _sensor.Instrument.GroupRefractionIndex;
            }
        }
    }
}
