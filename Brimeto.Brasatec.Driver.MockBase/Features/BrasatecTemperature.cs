using System;
using Brimeto.Brasatec.DriverCommon.Interfaces;

namespace Brimeto.Brasatec.Driver.MockBase.Features
{
    /// <inheritdoc />
    /// <summary>
    /// This class is an implementation of the BrasatecTemperatureBase class
    /// </summary>
    public class BrasatecTemperature : BrasatecTemperatureBase
    {
        private readonly MockSensorBase _mockSensor;

        /// <inheritdoc />
        public BrasatecTemperature(MockSensorBase sensor)
        {
            _mockSensor = sensor;
        }

        /// <inheritdoc />
        /// <summary>
        /// Returns a random temperature in the region of [19.0, 21.0]
        /// </summary>
        public override double GetTemperature()
        {
            _mockSensor.ThrowSensorErrors(true);
            // NextDouble is in [0, 1), so the result is in [19, 21): 0.25 gives (0.25 - 0.5) * 2 +
            // 20 = 19.5.
            return (new Random().NextDouble() - 0.5) * 2 + 20;
        }
    }
}
