/*
 * Simulates a GNSS receiver on top of MockSimulatorBase. The overridden timer tick is the only
 * place events are raised in bulk: it reads a set of flags and publishes positioning observations,
 * reference station updates, tilt values and satellite lists for whichever flags are set. The
 * start, stop, survey and calibration methods only flip those flags, most of them around a fixed
 * WaitTimeOut delay, so results appear on the next tick rather than inside the call. The position
 * moves around a base point that the constructor picks at random and ApplyOption can replace. The
 * fake satellite list is built once and then mutated every twentieth tick.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using System.Threading;
using System.Timers;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Antenna;
using Brimeto.Brasatec.Interfaces.Gnss.ElectronicBubble;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace Brimeto.Brasatec.Driver.MockGnss {
    /// <summary>
    /// Mock for the GNSS receiver. The <see cref="MockSimulatorBase"/> is used as base.
    /// </summary>
    public class MockSimulator : MockSimulatorBase {
        /// <summary>
        /// Centre of the simulated position. The constructor draws it in radians; ApplyOption
        /// stores parsed values unchanged.
        /// </summary>
        private Coordinates _basePosition;
        private bool _positioningStarted;
        private bool _tiltSensorRunning;
        private bool _satellitesRunning;
        private bool _rtkFixed;
        /// <summary>
        /// Elevation mask in degrees; the tick converts it to radians before comparing, so 10
        /// becomes about 0.1745 rad.
        /// </summary>
        private double _minElevation = 10;
        private bool _trackGps = true;
        private bool _trackGlonass = true;
        private bool _trackGalileo = true;
        private bool _trackBds = true;
        private bool _trackQzss = true;

        /// <summary>
        /// Hidden-satellite list kept by SetSatelliteEnabled and matched by type and number. It is
        /// only read on every twentieth tick, so changes show up with that delay.
        /// </summary>
        private readonly List<ISatellite> _satellites = new List<ISatellite>();
        /// <summary>
        /// Satellites the mock reports; created in the constructor and changed in place by
        /// VaryFakeSatellites and the tick.
        /// </summary>
        private List<Satellite> _fakeSatellites;

        private const int NumberOfSatellites = 10;
        /// <summary>
        /// Static, so every instance shares one tick count and all instances share its 5 and 20
        /// tick phases.
        /// </summary>
        private static int _updateCounter;

        /// <summary>
        /// Signalled by ProcessCalibrationRequest to abort a SetReferenceStation that is still in
        /// its waiting loop.
        /// </summary>
        private ManualResetEvent _calibratedEvent = new ManualResetEvent(false);
        /// <summary>
        /// Sign of the next coordinate offset. GetRandomizedCoordinates flips it before use, so the
        /// first offset is positive.
        /// </summary>
        private int _direction = -1;
        private int _antennaTypeSetting;
        private string _antennaSnSetting;
        private bool _calibrationCanceled;
        private bool _tiltStateMachine;
        private int _cancellationHoursLimit;
        private string _refname;
        private AntennaHeightConfiguration _internalAntennaHeightType;
        private AntennaHeightConfiguration _mountedAntennaHeightType;

        #region Ctor
        /// <summary>
        /// Initializes an instance of the <see cref="MockSimulator"/> class.
        /// </summary>
        public MockSimulator() {
            // Latitude is drawn in [0, π). Values above π/2 are mapped to π/2 − lat, which is
            // negative: a draw of 2.0 gives about −0.43 rad.
            var lat = Random(Rnd, 0, Math.PI);
            // Longitude is drawn in [0, 2π) and folded the same way: a draw of 4.0 above π becomes
            // π − 4.0 ≈ −0.86 rad.
            var lon = Random(Rnd, 0, 2 * Math.PI);
            _basePosition = new Coordinates(
                lat > Math.PI / 2 ? Math.PI / 2 - lat : lat,
                lon > 1 * Math.PI ? 1 * Math.PI - lon : lon,
                91);

            // The satellite list must exist before the first tick, because positioning reads its
            // Count.
            CreateFakeSatellites();
        }

        /// <summary>
        /// Stops positioning, station updates, tilt values and satellite updates, so that each
        /// connection starts from a fresh simulated state; the base position stays.
        /// </summary>
        internal void Reset() {
            _positioningStarted = false;
            _tiltSensorRunning = false;
            _rtkFixed = false;
            _tiltStateMachine = false;
            _satellitesRunning = false;
            _calibrationCanceled = false;
        }
        #endregion

        #region Handle Single Mock File

        /// <inheritdoc />
        protected override void OnInstrumentTimerTicks() {
            base.OnInstrumentTimerTicks();

            ObservationContainer container = new ObservationContainer();

            // Each flag below is checked on its own, so one tick can raise several events.
            if (_positioningStarted) {
                DateTime time = DateTime.Now;
                // A fixed solution reports horizontal and vertical precision of 0.05–0.1; an
                // autonomous solution reports 0.5–2.5. The dilution of precision range is the same
                // for both.
                if (_rtkFixed) {
                    container.Add(new SolutionTypeObservation(SolutionType.RtkFixed));
                    container.Add(GetRandomizedDilutionofPrecision());
                    container.Add(new PrecisionObservation(Random(Rnd, 0.05, 0.1), Random(Rnd, 0.05, 0.1)));
                }
                else {
                    container.Add(new SolutionTypeObservation(SolutionType.Autonomous));
                    container.Add(GetRandomizedDilutionofPrecision());
                    container.Add(new PrecisionObservation(Random(Rnd, 0.5, 2.5), Random(Rnd, 0.5, 2.5)));
                }
                container.Add(new CoordinateObservation(GetRandomizedCoordinates()));
                // The satellite count is the full fake list, before any elevation or tracking mask
                // is applied.
                container.Add(new SatellitesObservation(_fakeSatellites.Count));
                container.Add(new GpsTimeObservation(time, 0));

                // Raised without a null check, so positioning must not be started without a
                // subscriber.
                NewPositioningObservations(this, new PositioningObservationEventArgs(container));
            }

            // This flag is set by SetReferenceStation, so it drives reference station updates with
            // random coordinates and the stored name, not tilt values.
            if (_tiltSensorRunning) {
                NewReferenceStationUpdate(this, new ReferenceStationUpdateEventArgs(new ReferenceStation(new Coordinates(Rnd.NextDouble(), Rnd.NextDouble(), Rnd.NextDouble()), _refname, 1508, Rnd.NextDouble(), null)));
            }
            // Tilt values come from this separate flag, which is set by StartTiltCalibration.
            if (_tiltStateMachine) {
                NewTiltValues(this, new TiltValuesChangedEventArgs(GetTiltValues()));
            }
            if (_satellitesRunning) {
                // The list is published every fifth tick, counted from the shared counter. On
                // ticks 0, 20, 40 it is published before that tick's variation.
                if (_updateCounter % 5 == 0) {
                    SatelliteContainer satelliteContainer = new SatelliteContainer();
                    if (_satellitesRunning) {
                        foreach (var s in _fakeSatellites) {
                            // The satellite elevation is in radians. With the default mask of 10°
                            // (0.1745 rad), a satellite at 0.10 rad is left out.
                            if (s.Elevation < _minElevation * Math.PI / 180)//skip if elevation is smaller than minElevation
                            {
                                continue;
                            }
                            // A satellite passes if its constellation's tracking flag is set or it
                            // matches one of the unconditional type terms; Omnistar and Sbas have
                            // no flag of their own.
                            if (!((s.SatelliteType == SatelliteType.Galileo && _trackGalileo)
                               || (s.SatelliteType == SatelliteType.Glonass && _trackGlonass)
                               || (s.SatelliteType == SatelliteType.Gps && _trackGps)
                               || (s.SatelliteType == SatelliteType.Beidou && _trackBds)
                               || (s.SatelliteType == SatelliteType.Qzss && _trackQzss)
                               || s.SatelliteType == SatelliteType.Gps
                               || s.SatelliteType == SatelliteType.Omnistar
                               || s.SatelliteType == SatelliteType.Sbas)) {//if disabled, unselect it from list, but raise event....
                                continue;
                            }
                            satelliteContainer.Add(s);
                        }
                        NewSatelliteValues(this, new SatelliteUpdateEventArgs(satelliteContainer));
                    }
                }
                // Every twentieth tick the list may grow or shrink. After that, each satellite's
                // Enabled is derived again from the hidden list, so any Enabled value set earlier
                // is overwritten.
                if (_updateCounter % 20 == 0) {//vary satellites every 20th update
                    VaryFakeSatellites();

                    foreach (Satellite satellite in _fakeSatellites) {
                        // Matches on both number and type, because CreateFakeSatellites can give
                        // the same number to different constellations.
                        if (_satellites.Count(s => s.Number == satellite.Number && s.SatelliteType == satellite.SatelliteType) == 0) {
                            satellite.Enabled = true;//mock as beeing visible
                        }
                        else {
                            satellite.Enabled = false;//mock as being hidden
                        }
                        // Adds less than 0.01 rad per variation.
                        satellite.Azimuth += Rnd.NextDouble() / 100;//slightly vary azimuth to simulate movement
                    }
                }

                foreach (Satellite satellite in _fakeSatellites) {
                    // Wraps the azimuth to 0 instead of taking a modulo, so the small excess above
                    // 6.28 is dropped.
                    if (satellite.Azimuth > 6.28) {
                        satellite.Azimuth = 0;
                    }
                }
            }
            // Incremented on every tick, even when nothing is running, so the 5 and 20 tick phases
            // keep advancing.
            _updateCounter += 1;
        }

        /// <inheritdoc />
        public int GetAntennaTypeLastSet() {
            return _antennaTypeSetting;
        }

        /// <inheritdoc />
        public int GetInternalAntennaType() {
            // Fixed value, independent of SetAntennaInfo.
            return 90;
        }

        /// <inheritdoc />
        public string GetAntennaSnLastSet() {
            // Null until SetAntennaInfo is first called with a non-empty serial.
            return _antennaSnSetting;
        }

        /// <inheritdoc />
        public string GetInternalAntennaSn() {
            return "12345678";
        }

        internal void SetInternalAntennaHeight(AntennaHeightConfiguration antennaHeight) {
            _internalAntennaHeightType = antennaHeight;
        }

        internal void SetAntennaHeight(AntennaHeightConfiguration antennaHeight) {
            _mountedAntennaHeightType = antennaHeight;
        }

        /// <inheritdoc />
        internal void SetAntennaInfo(int newAntennaID, string newAntennaSn) {
            // The type is stored before the serial check, so a call with an empty serial still
            // updates the type.
            _antennaTypeSetting = newAntennaID;
            const int maxLength = 8;
            // A null or empty serial leaves the previously stored serial unchanged.
            if (string.IsNullOrEmpty(newAntennaSn) ) {
                return;
            }
            // Longer serials keep their last eight characters: "ABCDEFGHIJ" becomes "CDEFGHIJ".
            _antennaSnSetting = newAntennaSn.Length > maxLength ? newAntennaSn.Substring(newAntennaSn.Length - maxLength, maxLength) : newAntennaSn;
        }

        /// <summary>
        /// Occurs when new tilt values are available.
        /// </summary>

        public event EventHandler<TiltValuesChangedEventArgs> NewTiltValues;

        /// <summary>
        /// Occurs when new electronic bubble state is available.
        /// </summary>
        public event EventHandler<ElectronicBubbleStateChangedEventArgs> NewElectronicBubbleState;

        /// <inheritdoc />
        internal void StartTiltCalibration() {
            WaitTimeOut(200);
            // Ticks only start raising NewTiltValues after the delay.
            _tiltStateMachine = true;
        }

        /// <inheritdoc />
        internal void WaitForTiltCalibration(int hoursLimit) {
            WaitTimeOut(200);

            // The cancel flag stays set until Reset, so every later wait also throws until the
            // next reset.
            if (_calibrationCanceled) {
                throw new OperationCanceledException("Tilt calibration has been canceled.");
            }
            // Raised without a null check; the caller needs a subscriber before waiting.
            NewElectronicBubbleState(this, new ElectronicBubbleStateChangedEventArgs(MotionSensorState.Available));                        
        }

        /// <inheritdoc />
        internal void StopTiltCalibration() {
            // Cleared before the delay, so no tilt values are raised during the wait.
            _tiltStateMachine = false;
            WaitTimeOut(200);
        }

        /// <inheritdoc />
        internal void CancelCalibration() {
            // Only sets a flag. A WaitForTiltCalibration that is already past its check is not
            // interrupted.
            UnSetWaitingForTiltForMock();
        }

        /// <inheritdoc />
        internal void SetHours(int hours) {
            _cancellationHoursLimit = hours;
        }

        /// <inheritdoc />
        internal int GetHours() {
            return _cancellationHoursLimit;
        }

        /// <inheritdoc />
        internal DateTime GetCurrentTime() {
            return DateTime.Now;
        }

        private void UnSetWaitingForTiltForMock() {
            // Read by WaitForTiltCalibration and cleared only by Reset.
            _calibrationCanceled = true;
        }

        internal TiltValues GetTiltValues() {
            // Both axes are uniform in [0, 1), with no link to the calibration state.
            var tiltValues = new TiltValues() {
                X = Rnd.NextDouble(),
                Y = Rnd.NextDouble(),
            };
            return tiltValues;
        }
        /// <inheritdoc />
        internal TiltValues CreateRandomTiltValues() {
            // Same distribution as GetTiltValues.
            var unCalibratedTiltValues = new TiltValues() {
                X = Rnd.NextDouble(),
                Y = Rnd.NextDouble(),
            };
            return unCalibratedTiltValues;
        }
        #endregion

        #region Test//shizzle 
        /// <inheritdoc />
        internal void ApplyOption(string code) {
            if (code == null) {
                throw new ArgumentNullException("code");
            }

            
            // Expects "initpos:lat,lon,height;" and may appear anywhere in the code string. Each
            // number allows a sign and a fraction but must end in a digit, so "1." does not match.
            MatchCollection matches = Regex.Matches(code, @"initpos:([-+]?[0-9]*\.?[0-9]+),([-+]?[0-9]*\.?[0-9]+),([-+]?[0-9]*\.?[0-9]+);");
            if (matches.Count > 0) {
                // Only the first match is used. The invariant culture makes "0.8" parse the same
                // in every locale. For example, "initpos:0.8,-0.1,120;" sets latitude 0.8,
                // longitude −0.1 and height 120.
                double latitude = double.Parse(matches[0].Groups[1].Value, CultureInfo.InvariantCulture);
                double longitude = double.Parse(matches[0].Groups[2].Value, CultureInfo.InvariantCulture);
                double height = double.Parse(matches[0].Groups[3].Value, CultureInfo.InvariantCulture);

                // Takes effect on the next positioning tick, because GetRandomizedCoordinates
                // reads this field on every call.
                _basePosition = new Coordinates(latitude, longitude, height);

                return;
            }

            // This one fixed code is accepted and has no effect.
            if ("{696C365F-3536-4538-A802-65AA0AF180CA}" == code) {
                return;
            }
            // Unknown codes throw an BrasatecException carrying the number 1508.
            throw new BrasatecException("Option code unknown.",1508);
        }
        #endregion

        /// <inheritdoc />
        public event EventHandler<PositioningObservationEventArgs> NewPositioningObservations;

        /// <inheritdoc />
        public void StartPositioning() {
            // The flag is set after the 500 ms delay, so the first observation arrives on a tick
            // after the call returns.
            WaitTimeOut(500);
            _positioningStarted = true;
        }

        /// <inheritdoc />
        public void StopPositioning() {
            // Cleared before the delay, so no observations are raised while the call is still
            // waiting.
            _positioningStarted = false;
            WaitTimeOut(500);
        }

        /// <summary>
        /// Calculates a randomized noise to simulate movement of location.
        /// </summary>
        /// <returns>A Coordinate (latitude, longitude, height) in rad and meter.</returns>
        protected Coordinates GetRandomizedCoordinates() {
            // Alternates between +1 and −1 on each call, starting with +1. All three axes share
            // the sign, so consecutive positions fall on opposite sides of the base.
            _direction = (_direction ==
                             -1)
                ? 1
                : -1;
            // Offsets go up to 0.00034 in latitude and longitude and up to 1 in height. With a
            // base latitude of 0.5 and a draw of 0.0002, one call gives 0.5002 and the next gives
            // 0.5 minus a new draw.
            return new Coordinates(_basePosition.Latitude + _direction * Random(Rnd, 0, 0.00034),
                _basePosition.Longitude + _direction * Random(Rnd, 0, 0.00034),
                _basePosition.Height + _direction * Random(Rnd, 0, 1));
        }

        private double Random(Random random, double min, double max) {
            // Linear mapping of NextDouble: min 0.5, max 2.5 and a draw of 0.25 give 1.0. The
            // result lies in [min, max).
            return min + random.NextDouble() * (max - min);
        }

        /// <summary>
        /// Calculates randomized dilution of precision values.
        /// </summary>
        /// <returns>The dilution of precision observation.</returns>
        protected DilutionOfPrecisionObservation GetRandomizedDilutionofPrecision() {
            // All three dilution values are drawn independently in [0.05, 0.5).
            return new DilutionOfPrecisionObservation(Random(Rnd, 0.05, 0.5), Random(Rnd, 0.05, 0.5), Random(Rnd, 0.05, 0.5));
        }

        #region Start / Stop tilt state-machine

        internal void SetReferenceStation(string refname) {
            // The event is cleared first, so a signal left over from an earlier cancellation
            // cannot abort this call at once.
            _calibratedEvent.Reset();

            // Ten waits of 100 ms give about one second in which ProcessCalibrationRequest can
            // cancel.
            int i = 10;
            while (i-- != 0) {
                if (_calibratedEvent.WaitOne(100, false)) {
                    throw new OperationCanceledException("Cancelled by user.");
                }
            }

            // The name and both flags are only set after the full wait without a signal. Ticks
            // then publish reference station updates and an RTK fixed solution.
            _refname = refname;
            _tiltSensorRunning = true;
            _rtkFixed = true;
        }

        internal void ProcessCalibrationRequest() {
            // Once a survey is active this does nothing, so it can only abort a
            // SetReferenceStation that is still waiting, or a first survey.
            if (_tiltSensorRunning) {
                return;
            }
            _calibratedEvent.Set();
            _tiltSensorRunning = false;
            _rtkFixed = false;
        }

        /// <summary>
        /// Ends the survey started by SetReferenceStation: no more station updates, and the
        /// solution falls back to autonomous.
        /// </summary>
        internal void EndSurvey() {
            _tiltSensorRunning = false;
            _rtkFixed = false;
            WaitTimeOut(200);
        }

        internal void GetTrackingSettings(out double minElevation, out double maxPdop, out bool trackGPS, out bool trackGlonass, out bool trackGalileo, out bool trackBeiDou, out bool trackQZSS) {
            minElevation = _minElevation;
            // Fixed value; WriteSatelliteMask has no counterpart for it.
            maxPdop = 5;
            trackGPS = _trackGps;
            trackGlonass = _trackGlonass;
            trackGalileo = _trackGalileo;
            trackBeiDou = _trackBds;
            trackQZSS = _trackQzss;
        }

        internal void WriteSatelliteMask(double minElevation, bool trackGPS, bool trackGlonass, bool trackGalileo, bool trackBeiDou, bool trackQZSS) {
            // Stored as given; the tick interprets it as degrees.
            _minElevation = minElevation;
            _trackGps = trackGPS;
            _trackGlonass = trackGlonass;
            _trackGalileo = trackGalileo;
            _trackBds = trackBeiDou;
            _trackQzss = trackQZSS;
        }
        #endregion

        #region Event Handling

        /// <summary>
        /// Occurs when new reference station data was send from the receiver.
        /// </summary>
        public event EventHandler<ReferenceStationUpdateEventArgs> NewReferenceStationUpdate;

        /// <summary>
        /// Occurs when new satellite data was send from the receiver.
        /// </summary>
        public event EventHandler<SatelliteUpdateEventArgs> NewSatelliteValues;

        #endregion

        internal void ResumeSatelliteUpdates() {
            WaitTimeOut(200);
            // Clears the flag after the delay, so satellite lists stop with the next tick.
            _satellitesRunning = false;
        }

        internal void SuspendSatelliteUpdates() {
            // Sets the flag before the delay, so satellite lists can be published from the next
            // tick on, even during the wait.
            _satellitesRunning = true;            
            WaitTimeOut(200);
        }

        /// <summary>
        /// Occurs, when new satellite values are available.
        /// </summary>
        public event EventHandler<SatelliteUpdateEventArgs> SatellitesUpdate;

        /// <summary>
        /// Called on satellite update.
        /// </summary>
        /// <param name="container">The container.</param>
        protected void OnSatellitesUpdate(ISatelliteContainer container) {
            // Raises SatellitesUpdate only when there are subscribers. The tick publishes through
            // NewSatelliteValues, not through this method.
            if (SatellitesUpdate != null) {
                SatellitesUpdate(this, new SatelliteUpdateEventArgs(container));
            }
        }
        
        /// <summary>
        /// Adds a disabled satellite to or removes an enabled satellite from an internal list of hidden satellites.
        /// </summary>
        /// <param name="satellite">The satellite.</param>
        /// <param name="enabled">if set to <c>true</c> [enabled].</param>
        internal void SetSatelliteEnabled(ISatellite satellite, bool enabled) {
            if (enabled) {
                // Removes every matching entry, so repeated disable calls are undone by a single
                // enable.
                _satellites.RemoveAll(s => s.SatelliteType == satellite.SatelliteType && s.Number == satellite.Number);
            }
            else {
                // Added without a duplicate check; SetSatelliteEnabled(false) twice stores two
                // entries.
                _satellites.Add(satellite);
            }
        }
        
        /// <summary>
        /// Container for the satellites of an update.
        /// </summary>
        public class SatelliteContainer : ISatelliteContainer {
            private List<ISatellite> _satelliteList = new List<ISatellite>();

            /// <inheritdoc/>
            public void Add(ISatellite satellite) {
                _satelliteList.Add(satellite);
            }

            /// <inheritdoc/>
            public IEnumerable<ISatellite> Satellites {
                // Returns the list itself, so later Add calls are visible through an enumeration
                // obtained earlier.
                get { return _satelliteList; }
            }
        }

        private void CreateFakeSatellites() {
            _fakeSatellites = new List<Satellite>();
            int counter = 0;
            while (counter < NumberOfSatellites) {
                // Draws only the enum values 0 to 3. A type the switch does not name keeps ' ' as
                // its character.
                SatelliteType type = (SatelliteType)Rnd.Next(0, 4);
                char satelliteTypeChar = ' ';
                switch (type) {
                    case SatelliteType.Gps:
                        satelliteTypeChar = 'G';
                        break;
                    case SatelliteType.Sbas:
                        satelliteTypeChar = 'S';
                        break;
                    case SatelliteType.Glonass:
                        satelliteTypeChar = 'R';
                        break;
                    case SatelliteType.Omnistar:
                        satelliteTypeChar = 'O';
                        break;
                    case SatelliteType.Galileo:
                        satelliteTypeChar = 'E';
                        break;
                }
                // Elevation is 0 to 3.13 and azimuth 0 to 6.17, both in steps of 0.01. Numbers 1
                // to 99 may repeat within the list.
                _fakeSatellites.Add(new Satellite {
                    Elevation = Rnd.Next(0, 314) / 100.0,
                    Azimuth = Rnd.Next(0, 618) / 100.0,
                    Number = Rnd.Next(1, 100),
                    Enabled = true,
                    SatelliteType = type,
                    SatelliteTypeChar = satelliteTypeChar
                });
                counter++;
            }
        }

        private void VaryFakeSatellites() {

            // One draw decides both branches. Below 0.2 a satellite is added, above 0.8 one is
            // removed unless it is the last one, and otherwise the list is unchanged.
            double randomValue = Rnd.NextDouble();
            // Uses the same draw and field ranges as CreateFakeSatellites.
            if (randomValue < 0.2) {
                SatelliteType type = (SatelliteType)Rnd.Next(0, 4);
                char satelliteTypeChar = ' ';
                switch (type) {
                    case SatelliteType.Gps:
                        satelliteTypeChar = 'G';
                        break;
                    case SatelliteType.Sbas:
                        satelliteTypeChar = 'S';
                        break;
                    case SatelliteType.Glonass:
                        satelliteTypeChar = 'R';
                        break;
                    case SatelliteType.Omnistar:
                        satelliteTypeChar = 'O';
                        break;
                    case SatelliteType.Galileo:
                        satelliteTypeChar = 'E';
                        break;
                }
                _fakeSatellites.Add(new Satellite {
                    Elevation = Rnd.Next(0, 314) / 100.0,
                    Azimuth = Rnd.Next(0, 618) / 100.0,
                    Number = Rnd.Next(1, 100),
                    Enabled = true,
                    SatelliteType = type,
                    SatelliteTypeChar = satelliteTypeChar
                });
            }
            // Removes the element at index 1 rather than the last one. The count check guarantees
            // that index exists and that one satellite always remains.
            if(randomValue > 0.8 && _fakeSatellites.Count > 1) {
                _fakeSatellites.RemoveRange(1, 1);
            }
        }

        /// <summary>
        /// The currently used internal antenna height configuration (stateless).
        /// </summary>
        public AntennaHeightConfiguration GetInternalAntennaHeight() {
            // Returns the value last stored by SetInternalAntennaHeight, or the field default if
            // it was never set.
            return _internalAntennaHeightType;
        }

        /// <summary>
        /// The currently used mounted antenna height configuration (stateless).
        /// </summary>
        public AntennaHeightConfiguration GetAntennaHeight() {
            // Returns the value last stored by SetAntennaHeight, or the field default if it was
            // never set.
            return _mountedAntennaHeightType;
        }
    }
}
