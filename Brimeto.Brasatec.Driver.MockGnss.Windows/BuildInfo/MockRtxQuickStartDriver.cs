/*
 * Simulates the RTX quick-start interface on top of a MockSensor. The constructor subscribes to
 * the sensor simulator's positioning observations, so the latest reported coordinate is kept as
 * the reference position. Each override first raises any pending sensor errors. Initializing or
 * completing is then refused with NotSupportedModeException unless CurrentState is NotStarted.
 */
using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Driver.MockGnss;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart;

namespace BuildInfo
{
    internal class MockRtxQuickStartDriver : BrasatecRtxQuickStartBetaBase
    {
        #region Attributes

        private readonly MockSensor m_Sensor;
        /// <summary>
        /// Holds zero coordinates until the first coordinate observation arrives.
        /// </summary>
        private Coordinates m_ReferenceCoordinates;

        #endregion

        public MockRtxQuickStartDriver(MockSensor sensor)
        {
            m_Sensor = sensor;

            m_ReferenceCoordinates = new Coordinates(0, 0, 0);

            // Register to positioning observation for getting reference position
            m_Sensor.Simulator.NewPositioningObservations += OnNewPositioningObservations;
        }

        /// <summary>
        /// Replaces the reference only when the batch contains a coordinate observation. Batches
        /// without one keep the previous value.
        /// </summary>
        private void OnNewPositioningObservations(object sender, PositioningObservationEventArgs e)
        {
            if (e.GetObservations().HasObservation<ICoordinateObservation>(ObservationType.Coordinate))
            {
                m_ReferenceCoordinates = e.GetObservations().GetObservation<ICoordinateObservation>(ObservationType.Coordinate).Coordinates;
            }
        }

        #region Overrides of BrasatecRtxQuickStartBetaBase

        public override void InitRtxReferencePosition(Coordinates coordinates)
        {
            #region Param check

            // Null is rejected before sensor errors or state are checked.
            if (coordinates == null)
            {
                throw new ArgumentNullException("Coordinates");
            }

            #endregion

            m_Sensor.ThrowSensorErrors();

            // Once initialization has left NotStarted, a new reference position is refused.
            if (CurrentState != RtxInitializationState.NotStarted)
            {
                throw new NotSupportedModeException("RTX reference position is not initializable");
            }
        }

        public override void CompleteInitialization()
        {
            m_Sensor.ThrowSensorErrors();

            if (CurrentState != RtxInitializationState.NotStarted)
            {
                throw new NotSupportedModeException("RTX reference position initialization is not completable.");
            }
        }

        /// <summary>
        /// Only raises sensor errors. Cancelling does not depend on CurrentState.
        /// </summary>
        public override void CancelInitRtxReferencePosition()
        {
            m_Sensor.ThrowSensorErrors();
        }

        #endregion

    }
}
