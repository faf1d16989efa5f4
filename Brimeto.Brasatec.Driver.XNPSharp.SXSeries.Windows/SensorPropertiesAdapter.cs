/*
 * Exposes four instrument identity values as sensor properties, in the order firmware, model, name
 * and serial number. The Properties getter is an iterator, so the connection check and every
 * instrument query run only as the caller enumerates. Each value is read from the instrument just
 * before its property is yielded, and a caller that stops early never triggers the later queries.
 * Each enumeration creates new property objects and queries the instrument again.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon.Interfaces.SensorProperties;
using Brimeto.Brasatec.Interfaces.SensorProperties;
namespace DeviceMessages
{
    internal class SensorPropertiesAdapter : BrasatecSensorPropertiesBase
    {
        private readonly InstrumentSensor sensor;

        public SensorPropertiesAdapter(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        protected override IEnumerable<ISensorProperty> Properties
        {
            get
            {
                {
                    // Runs on the first MoveNext, not when the getter is called, so a disconnected
                    // sensor surfaces as an exception during enumeration.
                    this.sensor.CheckConnected();
                    SensorFirmwareProperty firmwareProperty;
                    firmwareProperty = new SensorFirmwareProperty();
                    {
                        firmwareProperty.Value = this.sensor.Instrument.GetFirmware();
                        yield return firmwareProperty;
                    }

                    SensorModelProperty instrumentProperty;
                    instrumentProperty = new SensorModelProperty();
                    {
                        instrumentProperty.Value = this.sensor.Instrument.GetModel();
                        yield return instrumentProperty;
                    }

                    SensorNameProperty nameProperty;
                    nameProperty = new SensorNameProperty();
                    {
                        nameProperty.Value = this.sensor.Instrument.GetInstrumentName();
                        yield return nameProperty;
                    }

                    SensorSerialNumberProperty serialNumberProperty;
                    serialNumberProperty = new SensorSerialNumberProperty();
                    {
                        serialNumberProperty.Value = this.sensor.Instrument.GetSerialNumber();
                        yield return serialNumberProperty;
                    }
                }
            }
        }
    }
}
