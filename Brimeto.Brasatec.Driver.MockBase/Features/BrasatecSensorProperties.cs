using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon.Interfaces.SensorProperties;
using Brimeto.Brasatec.Interfaces.SensorProperties;

namespace Brimeto.Brasatec.Driver.MockBase.Features
{
    /// <inheritdoc />
    /// <summary>
    /// This class is an implementation of the BrasatecSensorPropertiesBase class
    /// </summary>
    public class BrasatecSensorProperties : BrasatecSensorPropertiesBase
    {
        private readonly MockSensorBase _parentSensor;

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="sensor">Where to pull the port and name from</param>
        public BrasatecSensorProperties(MockSensorBase sensor)
        {
            _parentSensor = sensor;
        }

        /// <inheritdoc />
        /// <summary>
        /// Returns a list of sensor properties of this Sensor
        /// </summary>
        protected override IEnumerable<ISensorProperty> Properties
        {
            get
            {
                // Because this is an iterator, the error check runs only when enumeration starts,
                // not when the property is read, so a caller that never enumerates never sees a
                // sensor error.
                _parentSensor.ThrowSensorErrors(true);
                // The values are fixed, so every mock sensor reports the same model, serial
                // number, firmware and name.
                yield return new SensorModelProperty { Value = "001" };
                yield return new SensorSerialNumberProperty { Value = "0815" };
                yield return new SensorFirmwareProperty { Value = "4711" };
                yield return new SensorNameProperty { Value = "Mock" };
            }
        }
    }
}
