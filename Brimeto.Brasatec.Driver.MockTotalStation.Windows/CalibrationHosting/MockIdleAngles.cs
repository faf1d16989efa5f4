/*
 * Adapts the mock sensor's simulator to the synchronized idle-angles feature. A direct query
 * returns the simulator's current angles after a pause, and while streaming is on, the simulator's
 * IdleAnglesChanged events are relayed through this feature's own OnIdleAnglesChanged.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.Driver.MockTotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation;
using DriverCommon = Brimeto.Brasatec.DriverCommon;

namespace CalibrationHosting
{
    internal class MockIdleAngles : DriverCommon.Interfaces.TotalStation.SynchronizedBrasatecIdleAnglesBase
    {
        private readonly MockSensor _mockSensor;

        public MockIdleAngles(MockSensor sensor)
        {
            _mockSensor = sensor;
        }

        protected override SphericalAngles GetIdleAnglesSynchronized()
        {
            _mockSensor.ThrowSensorErrors();
            MockSimulatorBase.WaitTimeOut(500);

            return _mockSensor.Simulator.IdleAngles;
        }

        /// <summary>
        /// Passes on the simulator's idle angles on every timer tick until streaming is stopped.
        /// </summary>
        protected override void StartStreamingIdleAnglesSynchronized()
        {
            _mockSensor.ThrowSensorErrors();
            // Removing the handler before adding it means repeated start calls subscribe it only
            // once, so each simulator event is relayed once.
            _mockSensor.Simulator.IdleAnglesChanged -= SimulatorIdleAnglesChanged;
            _mockSensor.Simulator.IdleAnglesChanged += SimulatorIdleAnglesChanged;
        }

        protected override void StopStreamingIdleAnglesSynchronized()
        {
            // Removing a handler that was never added has no effect, so stopping without a prior
            // start changes nothing.
            _mockSensor.Simulator.IdleAnglesChanged -= SimulatorIdleAnglesChanged;
        }

        private void SimulatorIdleAnglesChanged(object sender, IdleAnglesEventArgs e)
        {
            OnIdleAnglesChanged(this, e);
        }
    }
}
