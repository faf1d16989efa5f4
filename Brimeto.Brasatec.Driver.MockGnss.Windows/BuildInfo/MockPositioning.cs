/*
 * Connects the mock sensor's simulator to the positioning base controller. The constructor
 * subscribes to the sensor's connection changes and to the simulator's observation event. Start
 * and stop calls drive the simulator and move CurrentStreamingState through Starting to Started,
 * or Stopping to Stopped. Simulator observations are forwarded only while the state is Started,
 * and a disconnect resets the state to Stopped. MotionState is the only parameter type offered.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.Driver.MockGnss;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace BuildInfo
{
    /// <summary>
    /// Controller for the BRASATEC_Positioning feature of the mock sensor.
    /// </summary>
    /// <inheritdoc cref="BrasatecPositioningBase"/>
    internal class MockPositioning : BrasatecPositioningBase
    {
        #region Constructor

        /// <summary>
        /// Constructor which takes the parent sensor as a parameter.
        /// </summary>
        /// <param name="sensor">The mock module which holds all useful members</param>
        public MockPositioning(MockSensor sensor) : base(sensor)
        {
            _mockSensor = sensor;

            _mockSensor.ConnectionStateChanged += SensorConnectionStateChanged;
            _mockSensor.Simulator.NewPositioningObservations += OnSensorNewPositioningObservations;
        }

        #endregion

        #region Event Handling

        private void SensorConnectionStateChanged(object sender, ConnectionStateChangedEventArgs e)
        {
            // Only Disconnected is acted on. Other connection states leave the streaming state as
            // it is, so after a reconnect StartPositioning must be called again before
            // observations are forwarded.
            if(e.ConnectionState == ConnectionState.Disconnected)
            {
                CurrentStreamingState = StreamingState.Stopped;
            }
        }

        private void OnSensorNewPositioningObservations(object sender, PositioningObservationEventArgs e)
        {
            // Observations raised while Starting, Stopping or Stopped are dropped, not queued.
            if(CurrentStreamingState == StreamingState.Started)
            {
                OnNewPositioningObservations(sender, e);
            }
        }

        #endregion

        #region Methods

        /// <inheritdoc cref="BrasatecPositioningBase.ListSupportedPositioningParameterTypes"/>
        public override IEnumerable<PositioningParameterType> ListSupportedPositioningParameterTypes()
        {
            yield return PositioningParameterType.MotionState;
        }

        /// <inheritdoc cref="BrasatecPositioningBase.CreatePositioningParameter"/>
        public override IPositioningParameter CreatePositioningParameter(PositioningParameterType positioningParameterType)
        {
            // Any type outside the supported list is rejected before the switch is reached.
            if (!IsSupported(positioningParameterType))
            {
                throw new ArgumentException("Given positioning parameter type is not supported.", "positioning parameter type");
            }

            switch (positioningParameterType)
            {
                case PositioningParameterType.MotionState:
                    // The parameter offers a single allowed value, Stationary.
                    return new PositioningParameterMotionState(new[] { MotionState.Stationary });
            }

            return null;
        }

        /// <inheritdoc cref="BrasatecPositioningBase.StartPositioning"/>
        public override void StartPositioning(PositioningSettings settings)
        {
            if (settings == null)
            {
                // Only null is checked; nothing from settings is passed on to the simulator.
                throw new ArgumentNullException("Settings");
            }

            // Sensor errors are raised before any state change, so a rejected call leaves
            // CurrentStreamingState unchanged.
            _mockSensor.ThrowSensorErrors();

            CurrentStreamingState = StreamingState.Starting;

            _mockSensor.Simulator.StartPositioning();

            // Started is set only after the simulator call returns, so observations raised during
            // that call see Starting and are dropped.
            CurrentStreamingState = StreamingState.Started;
        }

        /// <inheritdoc cref="BrasatecPositioningBase.StopPositioning"/>
        public override void StopPositioning()
        {
            // As in StartPositioning, errors surface before the state moves to Stopping.
            _mockSensor.ThrowSensorErrors();

            CurrentStreamingState = StreamingState.Stopping;

            _mockSensor.Simulator.StopPositioning();

            CurrentStreamingState = StreamingState.Stopped;
        }

        #endregion

        #region Private members

        private readonly MockSensor _mockSensor;

        #endregion
    }
}
