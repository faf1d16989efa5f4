/*
 * Mock tilt feature that passes on tilt changes from the parent sensor's simulator. The
 * constructor subscribes to the simulator's TiltChanged event. Tilt values are re-raised only
 * while streaming is on, but tilt-state changes are reported whether or not streaming is on.
 * Starting and stopping streaming only toggles a flag around the state transitions, and GetTilt
 * reads the simulator directly.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon.Interfaces.Tilt;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Tilt;

namespace Brimeto.Brasatec.Driver.MockBase.Features
{
    /// <inheritdoc />
    /// <summary>
    /// This class is an implementation of the BrasatecTiltBase class
    /// </summary>
    public class BrasatecTilt : BrasatecTiltBase
    {
        private readonly MockSensorBase _mockSensor;
        private bool _isStreaming;
        /// <summary>
        /// Last state reported, starting at the enum default, so the first event raises a state
        /// change only if its state differs from that default.
        /// </summary>
        private TiltState _tiltState;

        /// <inheritdoc />
        public BrasatecTilt(MockSensorBase sensor)
        {
            _mockSensor = sensor;
            // Subscribing here means state tracking runs from construction onward, independent of
            // streaming.
            _mockSensor.Simulator.TiltChanged += EventHandler;
            _isStreaming = false;
        }

        /// <inheritdoc />
        public override IEnumerable<TiltState> ListSupportedTiltStates()
        {
            yield return TiltState.Tilting;
            yield return TiltState.UntiltedValid;
        }

        /// <inheritdoc />
        public override LevelTilt GetTilt()
        {
            _mockSensor.ThrowSensorErrors();
            return _mockSensor.Simulator.GetTilt();
        }

        /// <inheritdoc />
        public override void StartStreamingTiltValues()
        {
            _mockSensor.ThrowSensorErrors();

            StreamingState = StreamingState.Starting;
            _isStreaming = true;
            StreamingState = StreamingState.Started;
        }

        /// <inheritdoc />
        public override void StopStreamingTiltValues()
        {
            _mockSensor.ThrowSensorErrors();

            StreamingState = StreamingState.Stopping;
            _isStreaming = false;
            StreamingState = StreamingState.Stopped;
        }

        private void EventHandler(object sender, TiltChangedEventArgs e)
        {
            // Value events depend on the streaming flag; the state check below runs on every
            // event.
            if (_isStreaming)
            {
                OnTiltChanged(e);
            }

            if (_tiltState == e.Tilt.State)
            {
                return;
            }
            OnTiltStateChanged(new TiltStateChangedEventArgs(e.Tilt.State));
            // Updated only after a change, so repeated events with the same state raise no further
            // state events.
            _tiltState = e.Tilt.State;
        }
    }
}
