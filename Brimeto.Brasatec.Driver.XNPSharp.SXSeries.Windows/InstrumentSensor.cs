/*
 * Connects, configures and tears down an SX series instrument sensor. DoConnect runs the base
 * connection and then, unless the link was restarted, makes a fixed sequence of instrument calls,
 * checks the configuration, builds the interface list from capability checks, and hands a target
 * to the TargetManager if one was added. Two flags record which registration steps finished, so
 * that DoDisconnect undoes only those. A failure or cancel anywhere in that sequence triggers a
 * graceful disconnect before the exception is logged and rethrown. After a dropped link,
 * OnLinkReestablished reapplies instrument state, retrying on failure.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.Driver.XNPCommon;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.Driver.XNPCommon.Implementation;
using Brimeto.Brasatec.Interfaces.Vision.Camera;

using ITarget = Brimeto.Brasatec.Interfaces.TotalStation.Targets.ITarget;

namespace DeviceMessages
{
    internal class InstrumentSensor : SensorBase<SxSeriesInstrument, DriverFeature>
    {
        /// <summary>
        /// Set once ConnectCamera returns; during teardown it gates CloseDevice and
        /// DisconnectCamera.
        /// </summary>
        private bool camerasRegistered;
        /// <summary>
        /// Set once GetScannerStatus returns; during teardown it gates StopTracking,
        /// StartMeasurement and RemoveScannerStatus.
        /// </summary>
        private bool instrumentManagerRegistered;

        public CameraInformation CameraInfo { get; set; }

        public InstrumentSensor(Brimeto.Brasatec.Driver.XNPCommon.DriverBase driver) : base(driver)
        {
            // The connection is built from this assembly and initialised before the instrument
            // wrapper is created around this sensor.
            XnpConnection = new Connection(typeof(InstrumentSensor).GetTypeInfo().Assembly, driver);
            InitXnpConnection();
            Instrument = new SxSeriesInstrument(this);
        }

        private void EnsureConfigured()
        {
            // Either check being true is enough; otherwise the exposure-control check decides, so
            // only an instrument failing all three throws.
            if (Instrument.IsLevelled() || Instrument.SupportsNavigation())
                return;

            if (!Instrument.SupportsExposureControl())
                throw new InstrumentConfigurationMissingException("Instrument not configured");
        }

        private void RegisterInterfaces(List<IBrasatecInterface> interfaces)
        {
            // Entries left in the list that implement ICleanable are cleaned before the list is
            // emptied, so a rebuild never keeps stale adapters alongside new ones.
            foreach (var cleanable in interfaces.OfType<ICleanable>())
            {
                cleanable.Clean();
            }

            interfaces.Clear();

            // The first seven entries are added for every instrument, and the rest depend on
            // capability queries that DoConnect runs after GetDefaults and GetCapabilities.
            interfaces.Add(new SensorPropertiesAdapter(this));
            interfaces.Add(new ServiceInfoAdapter(this));
            interfaces.Add(new PpmCorrectionParameters(this));
            interfaces.Add(new PinAuthentication(this));
            interfaces.Add(new CorrectionValuesAdapter(this));
            interfaces.Add(new InstrumentAccuraciesAdapter(this));
            // Power is offered unconditionally; the cast requires Instrument to be a
            // WelvotroInstrument or this throws InvalidCastException.
            interfaces.Add(new BrasatecPower((WelvotroInstrument)Instrument, this));

            if (Instrument.HasLaserPointer())
                interfaces.Add(new PressureReader(this));

            if (Instrument.SupportsWifi())
                interfaces.Add(new BrasatecWifiConfiguration((WelvotroInstrument)Instrument));

            if (Instrument.SupportsRadio())
            {
                interfaces.Add(new StartupConfigurationDriver(this));
                interfaces.Add(new TotalStationRadioConfiguration(this));
            }

            interfaces.Add(new HorizontalAngleAdapter(this));
            interfaces.Add(new SensorCalibrationAdapter(this));

            if (Instrument.IsCompensationEnabled())
            {
                interfaces.Add(new LevelTiltSensor(this));
                interfaces.Add(new TiltCompensator(this));
            }

            if (Instrument.IsBeamEnabled())
            {
                interfaces.Add(new TurnToServo(this));
                interfaces.Add(new FaceAdapter(this));
                interfaces.Add(new JoystickController(this));
            }

            interfaces.Add(new IdleAnglesAdapter(this));

            if (Instrument.IsBusy())
            {
                interfaces.Add(new TargetManager(this));
                interfaces.Add(new TargetAimingController(this));
            }

            if (Instrument.IsLaserOn())
                Interfaces.Add(new ServoFocusAdvancedDriver(this));

            if (Instrument.IsInErrorState())
            {
                interfaces.Add(new BrasatecTotalStationMeasurement(this));
                interfaces.Add(new SensorTracker(this));
            }

            if (Instrument.IsLevelled())
                interfaces.Add(new BrasatecSearchAdapter(this));

            if (Instrument.IsCameraUnavailable())
                interfaces.Add(new CameraManager(this));

            if (Instrument.SupportsCameraSettings())
                interfaces.Add(new StatusLightDriver(this));

            if (Instrument.SupportsNavigation())
                interfaces.Add(new CloudScanner(this));
        }

        protected override void DoConnect(LinkInfo linkInfo, ProgressCallback callback)
        {
            try
            {
                // A base connect failure is logged and rethrown before any instrument-specific
                // setup starts.
                base.DoConnect(linkInfo, callback);
            }
            catch (Exception ex)
            {
                LogAndThrowException(Logger.GetMethodName("DoConnect"), ex, "", "");
            }

            // A restarted connection returns here and skips the whole setup sequence below.
            if (XnpConnection.IsConnectionRestarted)
                return;

            try
            {
                // Both flags are reset first, so after a partial failure they show only the steps
                // that finished, which the DoDisconnect call in the catch relies on.
                camerasRegistered = instrumentManagerRegistered = false;

                Instrument.GetScannerStatus();
                instrumentManagerRegistered = true;
                // Cancellation checks between steps route a cancel through the same catch, so
                // anything already registered is undone.
                callback.ThrowIfCanceled();

                Instrument.ConnectCamera();
                camerasRegistered = true;
                callback.ThrowIfCanceled();

                Instrument.OpenDevice();
                camerasRegistered = true;
                callback.ThrowIfCanceled();

                // Defaults and capabilities are read before EnsureConfigured and
                // RegisterInterfaces query the instrument, and state is applied after the
                // interfaces exist.
                Instrument.GetDefaults();
                Instrument.GetCapabilities();
                EnsureConfigured();
                RegisterInterfaces(Interfaces);
                Instrument.ApplyState(false);
                Instrument.ReadInstrumentStatus();
                Instrument.StartTracking();

                // A TargetManager is present only when IsBusy returned true during registration;
                // in that case a target is built and assigned to it.
                var targetManager = GetInterfaceInternal<TargetManager>();
                if (targetManager != null)
                {
                    Instrument.BuildTarget(out ITarget target, targetManager);
                    targetManager.AssignTarget(target);
                }

                callback.ThrowIfCanceled();
            }
            catch (Exception ex)
            {
                // Graceful mode runs the full teardown in DoDisconnect, guided by the two flags.
                DoDisconnect(DisconnectMode.Graceful);
                LogAndThrowException(Logger.GetMethodName("DoConnect"), ex, "", "");
            }
        }

        protected override bool OnLinkReestablished()
        {
            return RestoreState(3);
        }

        /// <summary>
        /// Decrements first and recurses while tries stays positive. For example, RestoreState(3)
        /// calls ApplyState at most three times (tries 2, 1, 0 after each decrement) and returns
        /// false after the third exception; exceptions are never rethrown.
        /// </summary>
        private bool RestoreState(int tries)
        {
            tries--;
            try
            {
                Instrument.ApplyState(true);
            }
            catch (Exception)
            {
                if (tries > 0)
                    return RestoreState(tries);
                return false;
            }

            return true;
        }

        protected override void DoDisconnect(DisconnectMode mode)
        {
            // A lost connection skips every instrument call and the list clearing, and goes
            // straight to the base disconnect.
            if (mode != DisconnectMode.ConnectionLost)
            {
                try
                {
                    // Tracking and measurement calls are made only while the connection still
                    // reports connected.
                    if (instrumentManagerRegistered && XnpConnection.IsConnected)
                    {
                        Instrument.StopTracking();
                        Instrument.StartMeasurement();
                    }
                }
                catch (Exception ex)
                {
                    // Each teardown block logs its error and carries on, so one failing step does
                    // not stop the later ones.
                    ErrorLog(Logger.GetMethodName("DoDisconnect"), ex, "%s \n %s", new object[2]
                    {
                        "StopTracking",
                        "StopInstrumentData"
                    });
                }

                try
                {
                    if (camerasRegistered)
                    {
                        Instrument.CloseDevice();
                        Instrument.DisconnectCamera();
                    }

                    // The flag is cleared only if the close and disconnect calls did not throw.
                    camerasRegistered = false;
                }
                catch (Exception ex)
                {
                    ErrorLog(Logger.GetMethodName("DoDisconnect"), ex, "%s \n %s", new object[2]
                    {
                        "UnregisterPlummetCamera",
                        "UnregisterCcbCamera"
                    });
                }

                try
                {
                    if (instrumentManagerRegistered)
                        Instrument.RemoveScannerStatus();

                    instrumentManagerRegistered = false;
                }
                catch (Exception ex)
                {
                    ErrorLog(Logger.GetMethodName("DoDisconnect"), ex, "%s", new object[1]
                    {
                        "UnregisterInstrumentManager"
                    });
                }

                // The list is emptied so that the next connect rebuilds it from scratch.
                Interfaces.Clear();
                GC.Collect();
            }

            base.DoDisconnect(mode);
        }
    }
}
