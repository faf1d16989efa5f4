/*
 * Mock servo focus that checks the sensor for errors and then rejects a slope distance of zero or
 * less; a valid distance is accepted without being stored or used.
 */
using System;
using Brimeto.Brasatec.Driver.MockTotalStation;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;

namespace CalibrationHosting
{
    /// <summary>
    /// Mock implementation of <see cref="IBrasatecServoFocus"/>.
    /// </summary>
    internal class ServoFocusControl : BrasatecServoFocusBase
    {
        private readonly MockSensor _Sensor;
        /// <summary>
        ///  Creates a new instance.
        /// </summary>
        public ServoFocusControl(MockSensor sensor)
        {
            _Sensor = sensor;
        }


        /// <inheritdoc />
        public override void SetFocusDistance(double slopeDistance)
        {
            _Sensor.ThrowSensorErrors();

            // The sensor check runs first, so a sensor error is thrown ahead of a bad distance.
            if (slopeDistance <= 0)
                throw new ArgumentOutOfRangeException("slopeDistance", "Slope distance must not be negative.");
        }
    }
}
