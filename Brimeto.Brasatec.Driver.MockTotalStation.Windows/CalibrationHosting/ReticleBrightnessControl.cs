/*
 * Mock reticle brightness control that keeps a level in memory and returns it after a sensor error
 * check. Setting validates the range 0 to 100, checks sensor errors, waits through the simulator,
 * then stores the level.
 */
using System;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.Driver.MockTotalStation;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;

namespace CalibrationHosting
{
    internal class ReticleBrightnessControl : BrasatecReticleBase
    {
        private readonly MockSensor _Sensor;
        /// <summary>
        /// Starts at 0 and changes only through SetReticleBrightness after every check has passed.
        /// </summary>
        private int _brightness;

        public ReticleBrightnessControl(MockSensor sensor)
        {
            _Sensor = sensor;
            _brightness = 0;
        }


        /// <inheritdoc />
        public override int GetReticleBrightness()
        {
            _Sensor.ThrowSensorErrors(true);

            return _brightness;
        }

        /// <inheritdoc />
        public override void SetReticleBrightness(int level)
        {
            const int MIN_VALUE = 0;
            const int MAX_VALUE = 100;

            if (level < MIN_VALUE)
            {
                throw new ArgumentOutOfRangeException("level", "Level must not be negative.");
            }
            if (level > MAX_VALUE)
            {
                throw new ArgumentOutOfRangeException("level", "Level must not be greater than 100.");
            }

            // Runs only after the range checks, so a level of 101 throws
            // ArgumentOutOfRangeException with no sensor error check, no wait and nothing stored.
            _Sensor.ThrowSensorErrors();

            MockSimulatorBase.WaitTimeOut(500);

            _brightness = level;
        }
    }
}
