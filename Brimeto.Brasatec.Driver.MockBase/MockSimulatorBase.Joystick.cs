namespace Brimeto.Brasatec.Driver.MockBase
{
    /// <summary>
    /// Joystick half of the mock driver simulators: the turn speeds become the angle steps that
    /// the instrument timer adds to the idle angles on every tick.
    /// </summary>
    public abstract partial class MockSimulatorBase
    {
        /// <summary>In a mock driver implementation, this starts turning the simulator at the given speeds
        /// until <see cref="StopJoystick"/> is called.</summary>
        /// <param name="horizontalSpeed">Horizontal speed in radians/sec</param>
        /// <param name="verticalSpeed">Vertical speed in radians/sec</param>
        public virtual void StartJoystick(double horizontalSpeed, double verticalSpeed)
        {
            _hAngleStep = horizontalSpeed * instrumentUpdateInterval / 1000d;
            _vAngleStep = verticalSpeed * instrumentUpdateInterval / 1000d;
        }

        /// <summary>In a mock driver implementation, this stops a turn started by StartJoystick; the idle
        /// angles stay where the last tick left them.</summary>
        public virtual void StopJoystick()
        {
            _hAngleStep = 0;
            _vAngleStep = 0;
        }
    }
}
