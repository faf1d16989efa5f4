/*
 * Supplies four fixed string properties for a mock sensor through the base class's Properties
 * hook: firmware, model, name and serial number.
 */
using System;
using Brimeto.Brasatec.DriverCommon.Interfaces.SensorProperties;
using Brimeto.Brasatec.Interfaces.SensorProperties;

namespace App.Scanning {
    [Obsolete]
    internal class SensorPropertyProvider : BrasatecSensorPropertiesBase
    {
        private readonly MockSensor sensor;

        public SensorPropertyProvider(MockSensor sensor)
        {
            this.sensor = sensor;
        }

        protected override System.Collections.Generic.IEnumerable<ISensorProperty> Properties
        {
            get {
                // Because this getter is an iterator, the sensor error check runs on the first
                // MoveNext, not when Properties is read.
                sensor.ThrowSensorErrors();

                yield return new SensorFirmwareProperty() { Value = 42.ToString() };

                // The D3 format pads to three digits, giving "002".
                yield return new SensorModelProperty() { Value = 2.ToString("D3") };

                yield return new SensorNameProperty() { Value = "MockScanner" };

                yield return new SensorSerialNumberProperty() { Value = 14432.ToString() };
            }
        }
    }
}
