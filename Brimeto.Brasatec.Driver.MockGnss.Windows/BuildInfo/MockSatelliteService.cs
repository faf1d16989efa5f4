using Brimeto.Brasatec.Connection;
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.Driver.MockGnss;
using System.Linq;


namespace BuildInfo
{
    /// <summary>
    /// Mock satellite subsystem that takes its mask settings and satellite updates from the
    /// simulator of the given sensor.
    /// </summary>
    class MockSatelliteService : BrasatecSatellitesBase
    {
        private readonly MockSensor _sensor;

        public MockSatelliteService(MockSensor sensor)
        {
            _sensor = sensor;
            // Both handlers are attached for the lifetime of this object; nothing here detaches
            // them.
            _sensor.Simulator.NewSatelliteValues += SimulatorOnNewSatelliteValues;
            _sensor.ConnectionStateChanged += _sensor_ConnectionStateChanged;
        }

        /// <summary>
        /// Handle the connection state changed event of the sensor to change the streaming state too.
        /// </summary>
        /// <param name="sender">Event sender</param>
        /// <param name="e">Event arguments</param>
        private void _sensor_ConnectionStateChanged(object sender, ConnectionStateChangedEventArgs e)
        {
            // Only a disconnect changes the state; reconnecting leaves streaming Idle until
            // StartSatelliteStreaming is called again.
            if (e.ConnectionState == Brimeto.Brasatec.Connection.ConnectionState.Disconnected)
                CurrentStreamingState = StreamingState.Idle;
        }

        /// <summary>
        /// Handle new satellite values from the simulator to stream the data.
        /// </summary>
        /// <param name="sender">Event sender</param>
        /// <param name="e">Event arguments</param>
        private void SimulatorOnNewSatelliteValues(object sender, SatelliteUpdateEventArgs e)
        {
            // Simulator updates keep arriving whatever the state; this check is what drops them
            // when streaming is not on.
            if (CurrentStreamingState == StreamingState.Streaming)
            {
                OnSatellitesUpdate(e.SatelliteContainer);
            }
        }

        #region ISatellitesSubSystem interface implementation

        /// <summary>
        /// List the supported satellite mask parameter types of the driver.
        /// </summary>
        /// <returns>Enumeration of supported satellite mask parameter types</returns>
        public override IEnumerable<SatelliteMaskParameterType> ListSupportedSatelliteMaskParameterTypes()
        {
            // This list must match the cases handled in CreateSatelliteMaskParameter and
            // SetSatelliteMask, or a listed type would be rejected or ignored there.
            yield return SatelliteMaskParameterType.MinElevation;
            yield return SatelliteMaskParameterType.TrackGPS;
            yield return SatelliteMaskParameterType.TrackGlonass;
            yield return SatelliteMaskParameterType.TrackGalileo;
            yield return SatelliteMaskParameterType.TrackBeiDou;
            yield return SatelliteMaskParameterType.TrackQZSS;
        }

        /// <summary>
        /// Create an empty or default satellite mask parameter for the given type.
        /// </summary>
        /// <param name="satelliteMaskParameterType">Satellite mask parameter type</param>
        /// <returns>Satellite mask parameter</returns>
        /// <exception cref="System.ArgumentException">The given satellite mask parameter type is not supported.</exception>
        public override ISatelliteMaskParameter CreateSatelliteMaskParameter(SatelliteMaskParameterType satelliteMaskParameterType)
        {
            // Unsupported types are rejected here, so the null default case below is reached only
            // if the supported list and the switch fall out of step.
            if (IsSupported(satelliteMaskParameterType) == false) 
                throw new ArgumentException("Satellite mask parameter type not supported.", "satellite mask parameter type");

            switch (satelliteMaskParameterType)
            {
                case SatelliteMaskParameterType.MinElevation:
                    // Allowed elevation range is -10 to 90 degrees; a fresh parameter starts at 10
                    // degrees.
                    return new SatelliteMaskParameterMinElevation(-10, 90) {MinElevation = 10};
                case SatelliteMaskParameterType.TrackGPS:
                    return new SatelliteMaskParameterTrackGPS() {TrackGPS = true};
                case SatelliteMaskParameterType.TrackGlonass:
                    return new SatelliteMaskParameterTrackGlonass() {TrackGlonass = true};
                case SatelliteMaskParameterType.TrackGalileo:
                    return new SatelliteMaskParameterTrackGalileo() {TrackGalileo = true};
                case SatelliteMaskParameterType.TrackBeiDou:
                    return new SatelliteMaskParameterTrackBeiDou() {TrackBeiDou = true};
                case SatelliteMaskParameterType.TrackQZSS:
                    return new SatelliteMaskParameterTrackQZSS() {TrackQZSS = true};
                default:
                    return null;
            }
        }

        /// <summary>
        /// Get the current satellite mask.
        /// </summary>
        /// <returns>Satellite mask.</returns>
        public override SatelliteMask GetSatelliteMask()
        {
            double minElevation;
            double maxElevation;
            bool trackGPS;
            bool trackGlonass;
            bool trackGalileo;
            bool trackBeidou;
            bool trackQzss;

            // Values are read from the simulator on each call, so the returned mask is a snapshot
            // and editing it does not change the simulator.
            _sensor.Simulator.GetTrackingSettings(out minElevation, out maxElevation, out trackGPS, out trackGlonass, out trackGalileo, out trackBeidou, out trackQzss);
            return new SatelliteMask(
                new List<ISatelliteMaskParameter>
                    {
                        new SatelliteMaskParameterMinElevation(-10, 90) {MinElevation = minElevation},
                        new SatelliteMaskParameterTrackGPS() {TrackGPS = trackGPS},
                        new SatelliteMaskParameterTrackGlonass() {TrackGlonass = trackGlonass},
                        new SatelliteMaskParameterTrackGalileo() {TrackGalileo = trackGalileo},
                        new SatelliteMaskParameterTrackBeiDou() {TrackBeiDou = trackBeidou},
                        new SatelliteMaskParameterTrackQZSS() {TrackQZSS = trackQzss}
                    });
        }

        /// <summary>
        /// Set the satellite mask.
        /// </summary>
        /// <param name="satelliteMask">Satellite mask</param>
        /// <exception cref="System.ArgumentNullException">The given satellite mask is null.</exception>
        public override void SetSatelliteMask(SatelliteMask satelliteMask)
        {
            if (satelliteMask == null)
                throw new ArgumentNullException("Satellite Mask");

            double minElevation = 0;
            double maxElevation;
            var trackGPS = true;
            var trackGlonass = true;
            var trackGalileo = true;
            var trackBeidou = true;
            var trackQzss = true;

            // Starting from the current simulator settings means a mask that leaves out a
            // parameter keeps that setting unchanged; an empty mask changes nothing.
            _sensor.Simulator.GetTrackingSettings(out minElevation, out maxElevation, out trackGPS, out trackGlonass, out trackGalileo, out trackBeidou, out trackQzss);

            // If a parameter type appears more than once, the last one wins; types not listed
            // below are skipped without error.
            foreach (var parameter in satelliteMask.Parameters)
            {
                switch (parameter.Type)
                {
                    case SatelliteMaskParameterType.MinElevation:
                        // The cast expects each parameter object to implement the interface for
                        // its Type; a mismatch throws InvalidCastException.
                        minElevation = ((ISatelliteMaskParameterMinElevation)parameter).MinElevation;
                        break;
                    case SatelliteMaskParameterType.TrackGPS:
                        trackGPS = ((ISatelliteMaskParameterTrackGPS) parameter).TrackGPS;
                        break;
                    case SatelliteMaskParameterType.TrackGlonass:
                        trackGlonass = ((ISatelliteMaskParameterTrackGlonass) parameter).TrackGlonass;
                        break;
                    case SatelliteMaskParameterType.TrackGalileo:
                        trackGalileo = ((ISatelliteMaskParameterTrackGalileo) parameter).TrackGalileo;
                        break;
                    case SatelliteMaskParameterType.TrackBeiDou:
                        trackBeidou = ((ISatelliteMaskParameterTrackBeiDou) parameter).TrackBeiDou;
                        break;
                    case SatelliteMaskParameterType.TrackQZSS:
                        trackQzss = ((ISatelliteMaskParameterTrackQZSS) parameter).TrackQZSS;
                        break;
                }
            }
            _sensor.Simulator.WriteSatelliteMask(minElevation, trackGPS, trackGlonass, trackGalileo, trackBeidou, trackQzss);
        }

        /// <summary>
        /// Start the satellite streaming.
        /// </summary>
        public override void StartSatelliteStreaming()
        {
            // Sensor errors are raised before the state changes, so a failed call leaves
            // CurrentStreamingState as it was.
            _sensor.ThrowSensorErrors();

            // Starting is set first so listeners see the transition before updates are delivered.
            CurrentStreamingState = StreamingState.Starting;
            _sensor.Simulator.SuspendSatelliteUpdates();
            CurrentStreamingState = StreamingState.Streaming;
        }

        /// <summary>
        /// Stop the satellite streaming.
        /// </summary>
        public override void StopSatelliteStreaming()
        {
            // As in StartSatelliteStreaming, a sensor error leaves the streaming state unchanged.
            _sensor.ThrowSensorErrors();

            CurrentStreamingState = StreamingState.Stopping;
            _sensor.Simulator.ResumeSatelliteUpdates();
            // Once Idle, SimulatorOnNewSatelliteValues stops forwarding updates.
            CurrentStreamingState = StreamingState.Idle;
        }

        /// <summary>
        /// Set the current enabling status of a satellite for the current position calculation of the gnss receiver.
        /// </summary>
        /// <param name="satellite">Satellite</param>
        /// <param name="enabled">Use satellite for position calculation = true</param>
        /// <exception cref="System.ArgumentNullException">The given satellite is null.</exception>
        public override void SetSatelliteEnabled(ISatellite satellite, bool enabled)
        {
            if (satellite == null)
                throw new ArgumentNullException("Satellite");

            // The satellite is passed to the simulator as given; only null is checked here.
            _sensor.Simulator.SetSatelliteEnabled(satellite, enabled);
        }

        /// <summary>
        /// Reset the satellite tracking.
        /// This has no influence on satellite streaming of the gnss receiver itself.
        /// </summary>
        public override void ResetSatelliteTracking()
        {
            // Only sensor errors are checked; no tracking state is held here to reset.
            _sensor.ThrowSensorErrors();
        }

        /// <summary>
        /// List the supported satellite types of the driver.
        /// </summary>
        /// <returns>Enumeration of supported satellite types</returns>
        public override IEnumerable<SatelliteType> ListSupportedSatelliteTypes()
        {
            // This list includes IRNSS and SBAS, which have no track parameter in the mask, so
            // they cannot be switched off through SetSatelliteMask.
            yield return SatelliteType.QZSS;
            yield return SatelliteType.BeiDou;
            yield return SatelliteType.Glonass;
            yield return SatelliteType.GPS;
            yield return SatelliteType.Galileo;
            yield return SatelliteType.IRNSS;
            yield return SatelliteType.SBAS;
        } 

        #endregion
    }
}
