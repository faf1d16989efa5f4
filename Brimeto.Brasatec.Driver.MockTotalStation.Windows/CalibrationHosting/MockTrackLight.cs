using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.Driver.MockTotalStation;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace CalibrationHosting
{
    /// <summary>
    /// Enables setting the trackingLight state of the total station.
    /// </summary>
    internal class MockTrackLight : BrasatecTrackLightBase
    {
        private readonly MockSensor _sensor;
        /// <summary>
        /// The light starts in the on state, so a read before any set returns on.
        /// </summary>
        private TrackLightState _state = TrackLightState.on;

        public MockTrackLight(MockSensor sensor)
        {
            _sensor = sensor;
        }

        /// <summary>
        /// IEnumerable with all supported trackingLight states.
        /// </summary>
        /// <returns>An IEnumerable.</returns>
        public override IEnumerable<TrackLightState> ListSupportedTrackLightStates()
        {
            yield return TrackLightState.off;
            yield return TrackLightState.on;
        }

        /// <summary>
        /// Gets the TrackLight state.
        /// </summary>
        /// <returns>The TrackLight state.</returns>
        public override TrackLightState GetTrackLightState()
        {
            _sensor.ThrowSensorErrors();
            // Each read blocks for a simulated 200 ms delay.
            MockSimulatorBase.WaitTimeOut(200);

            return _state;
        }

        /// <summary>
        /// Sets the TrackLight state.
        /// </summary>
        /// <param name="state">The TrackLight state that should be set.</param>
        public override void SetTrackLightState(TrackLightState state)
        {
            // Validation runs before the sensor error check, so an unsupported state throws
            // ArgumentException even while the sensor reports errors.
            if (!IsSupported(state))
            {
                throw new ArgumentException("Given tracklight state is not supported.", "state");
            }

            _sensor.ThrowSensorErrors();

            // The state is stored before the 500 ms delay, so a concurrent read can see the new
            // value before this call returns.
            _state = state;

            MockSimulatorBase.WaitTimeOut(500);
        }
    }
}
