namespace Brimeto.Brasatec.Driver.XNPCommon
{
    using global::System.Collections.Generic;
    using global::System.Globalization;
    using global::System.Threading;
    using Brimeto.Core.CommonTypes;
    using Brimeto.Xnp.Wrapper;
    using Brimeto.Xnp.XnpClient.Interop;
    using SensorRequestStatus = Brimeto.Core.XnpProtocol.RequestStatus;
    using System;
    using System.Linq;
    using System.IO;
    using System.Threading.Tasks;
    using System.Net;
    using Brimeto.Types;
    using Brimeto.Brasatec.Connection;
    using Brimeto.Brasatec.DriverCommon;
    using Logger = Brimeto.Brasatec.DriverCommon.Logger;

    /// <summary>
    /// TCapabilityId is used only by GetCapabilityName, which turns numeric capability ids into
    /// names of that enum for error messages.
    /// </summary>
    internal abstract class SensorBase<TWelvotroInstrument, TCapabilityId> : Brimeto.Brasatec.DriverCommon.SensorBase
        where TWelvotroInstrument : WelvotroInstrument
    {
        /// <summary>
        /// Traffic buffers longer than this are logged only up to this many bytes and tagged
        /// "XNP(T)" instead of "XNP".
        /// </summary>
        private const int TrafficPartLength = 512;

        private readonly DriverBase m_driver;

        /// <summary>
        /// Name passed to the most recent CommandBegin; before storing a new name, CommandBegin
        /// moves this value into m_executingCommand, so a busy error can name both commands.
        /// </summary>
        private string m_currentCommand;

        /// <summary>
        /// Holds the previous value of m_currentCommand; it is set before Lock runs, so it changes
        /// even when Lock then throws.
        /// </summary>
        private string m_executingCommand;

        private readonly Brimeto.Brasatec.DriverCommon.Logger m_logger;

        /// <summary>
        /// One callback object shared by every connect attempt: Connect resets it and passes it to
        /// DoConnect, and CancelConnect requests cancellation on it.
        /// </summary>
        private readonly ProgressCallback m_progressCallbackReestablishConnection = new ProgressCallback();
        /// <summary>
        /// Starts false in the constructor and becomes true after the first logged traffic event
        /// has also logged the link protocol, so the protocol is written once per instance.
        /// </summary>
        private bool m_trace;

        /// <summary>
        /// True by default; Connect sets it to false only when the diagnostic settings contain
        /// LOGTRAFFIC with the value "Off", and leaves it unchanged when no diagnostic settings are
        /// given.
        /// </summary>
        private bool m_trafficLogger;

        /// <summary>
        /// Set by Lock, cleared by CommandEnd, and read by Disconnect to refuse while a command is
        /// running.
        /// </summary>
        private bool m_executing;

        private TWelvotroInstrument m_instrument;

        private Connection m_xnpConnection;

        /// <summary>
        /// This class only reads the list (GetInterface, ListSupportedInterfaceTypes,
        /// ListLicensedInterfaceTypes) and clears it in Dispose.
        /// </summary>
        protected readonly List<IBrasatecInterface> Interfaces = new List<IBrasatecInterface>();

        /// <summary>
        /// Traffic logging starts on and protocol tracing off; the logger is created from the
        /// driver's LicenseName.
        /// </summary>
        protected SensorBase(DriverBase driver)
        {
            this.m_driver = driver;
            this.m_trace = false;
            this.m_trafficLogger = true;
            this.m_logger = new Brimeto.Brasatec.DriverCommon.Logger(driver.LicenseName);
        }

        ~SensorBase()
        {
            this.Dispose();
        }

        protected override Brimeto.Brasatec.DriverCommon.Logger Logger
        {
            get
            {
                return this.m_logger;
            }
        }

        /// <summary>
        /// Called by ReEstablishConnection once per second while the state is Connected after a
        /// link loss; returning true ends the loop and keeps the connection, while returning false
        /// leads to a disconnect unless the override has put the state back to Paused.
        /// </summary>
        protected abstract bool OnLinkReestablished();

        public Connection XnpConnection
        {
            get
            {
                return this.m_xnpConnection;
            }

            protected set
            {
                this.m_xnpConnection = value;
            }
        }

        private bool _executing
        {
            get
            {
                return this.m_executing;
            }

            set
            {
                this.m_executing = value;
            }
        }

        public TWelvotroInstrument Instrument
        {
            get
            {
                return this.m_instrument;
            }

            protected set
            {
                this.m_instrument = value;
            }
        }

        /// <summary>
        /// Each call adds all six handlers again, so calling it twice would make every handler run
        /// twice per event.
        /// </summary>
        protected void InitXnpConnection()
        {
            this.XnpConnection.ConnectionEvent += this.OnXnpConnectionEvent;
            this.XnpConnection.ServerEvent += this.OnXnpServerEvent;
            this.XnpConnection.SensorError += this.OnSensorError;
            this.XnpConnection.TrafficEvent += this.OnTraffic;
            this.XnpConnection.TraceEvent += this.OnXnpClientTrace;
            this.XnpConnection.IsTraceActiveEvent += this.OnXnpClientIsTraceActive;
        }

        /// <summary>
        /// The answer ignores the mask and channel and depends only on whether the logger is
        /// enabled.
        /// </summary>
        private bool OnXnpClientIsTraceActive(uint traceMask, ushort channel)
        {
            return this.Logger.Enabled();
        }

        /// <summary>
        /// The raw buffer is parsed into a Trace_Event; only when its data type id matches the one
        /// checked below is the payload parsed again as a TStringA and logged, other events are
        /// logged with just mask and channel.
        /// </summary>
        private void OnXnpClientTrace(uint traceMask, ushort channel, int traceEventLength, byte[] traceEventBuffer)
        {
            var traceEvent = new Brimeto.Core.Supervisor.Trace_Event();
            {
                var br = new BinaryReader(new MemoryStream(traceEventBuffer));
                traceEvent.ParseBinaryStream(br, 1);
            }

            if (traceEvent.TraceHeader.DataTypeId != (TU16)0x15)
            {
                this.Logger.Debug("SX10 Trace", "{0}| {1}| Non-string data.", traceMask, channel);
                return;
            }

            var traceString = new TStringA();
            traceString.ParseBinaryStream(new BinaryReader(new MemoryStream(traceEvent.TraceData.Data)), 1);
            this.Logger.Debug("SX10 Trace", "{0}| {1}| {2}", traceMask, channel, traceString);
        }

        /// <summary>
        /// Returns at once when logging is disabled or traffic logging was switched off in Connect.
        /// For a 1000-byte buffer the tag is "XNP(T)" and 512 bytes are logged; for a 200-byte
        /// buffer the tag is "XNP" and all 200 are logged.
        /// </summary>
        private void OnTraffic(int bufferLength, byte[] xnpBuffer)
        {
            if (!this.Logger.Enabled() || this.m_trafficLogger == false)
            {
                return;
            }

            // The link protocol is logged only with the first traffic event that gets past the
            // checks above.
            if (this.m_trace == false)
            {
                var logText = this.XnpConnection.GetLinkProtocol();
                this.Logger.Info("SX10 LOG", "XNP protocol [{0}]", logText);
                this.m_trace = true;
            }

            // The last argument is true when the second byte of the buffer is 1 or 4.
            this.Logger.Traffic(
                bufferLength > TrafficPartLength ? "XNP(T)" : "XNP",
                xnpBuffer,
                bufferLength > TrafficPartLength ? TrafficPartLength : bufferLength,
                xnpBuffer[1] == 1 || xnpBuffer[1] == 4);
        }

        /// <summary>
        /// Errors raised by the XNP client are passed on as ErrorOccurred with this sensor as the
        /// source.
        /// </summary>
        private void OnSensorError(BrasatecException brasatecException)
        {
            this.OnErrorOccurred(new SensorErrorEventArgs(this, brasatecException));
        }

        /// <summary>
        /// Only CapabilitiesChanged is handled; every other reason falls through the switch and is
        /// ignored.
        /// </summary>
        private void OnXnpServerEvent(object sender, Brimeto.Core.Supervisor.Server_Event serverEvent)
        {
            switch (serverEvent.Reason)
            {
                case Brimeto.Core.Supervisor.ServerEventReason.CapabilitiesChanged:
                    {
                        try
                        {
                            // GetConnectionState yields Connected only when no battery status has
                            // been read and the current state is Connected, so capabilities are
                            // reloaded only in that case.
                            if (this.GetConnectionState() != ConnectionState.Connected)
                            {
                                return;
                            }

                            // Capabilities are reloaded before InitInterfaces so broken-capability
                            // reporting works on the new set; any failure is reported through
                            // ErrorOccurred and not rethrown, non-Brasatec exceptions being
                            // wrapped with code 0.
                            this.XnpConnection.LoadCapabilitiesEx();
                            this.InitInterfaces();
                        }
                        catch (BrasatecException exception)
                        {
                            this.OnErrorOccurred(new SensorErrorEventArgs(this, exception));
                        }
                        catch (Exception exception)
                        {
                            this.OnErrorOccurred(new SensorErrorEventArgs(this, new BrasatecException("Error while reacting on Changing Capabilities.", 0, exception)));
                        }

                        break;
                    }
            }
        }

        /// <summary>
        /// Acts only when the current state is Connected or Paused; events arriving in any other
        /// state, such as Connecting or Disconnecting, change nothing.
        /// </summary>
        private void OnXnpConnectionEvent(object sender, XnpConnectionInfo info)
        {
            var state = this.ConnectionState;
            if (state == ConnectionState.Connected)
            {
                switch (info.ConnectionState)
                {
                    case XnpConnectionState.Disconnected:
                        {
                            this.ConnectionState = ConnectionState.Disconnected;
                            break;
                        }

                    // With ButtonPowerOff set in the last battery status the state becomes
                    // Disconnected and no retry starts; with no battery status read yet the state
                    // stays as it is.
                    case XnpConnectionState.LinkDown:
                        {
                            // Check whether the instrument was shut down or only the link was lost
                            var connectionState = this.GetConnectionState();
                            this.ConnectionState = connectionState;
                            if (connectionState == ConnectionState.Paused)
                            {
                                // The retry loop runs on the thread pool because it can wait up to
                                // 300 seconds, and the event handler must return at once.
                                Task.Run(() => this.ReEstablishConnection());
                            }

                            break;
                        }
                }

                return;
            }

            if (state == ConnectionState.Paused)
            {
                switch (info.ConnectionState)
                {
                    case XnpConnectionState.Disconnected:
                        {
                            this.ConnectionState = ConnectionState.Disconnected;
                            break;
                        }

                    // This transition from Paused to Connected is what the ReEstablishConnection
                    // loop polls for.
                    case XnpConnectionState.Connected:
                        {
                            this.ConnectionState = ConnectionState.Connected;
                            break;
                        }
                }
            }
        }

        /// <summary>
        /// Derives the state to adopt after a link loss from the last battery status: without a
        /// status the current state is kept, Disconnecting is kept, a power-off or critical-heat
        /// flag means Disconnected, and anything else means Paused.
        /// </summary>
        private ConnectionState GetConnectionState()
        {
            if (this.Instrument.LastBatteryStatus == null)
            {
                return this.ConnectionState;
            }

            if (this.ConnectionState == ConnectionState.Disconnecting)
            {
                return ConnectionState.Disconnecting;
            }

            // Flags are tested in order with mask-and-compare, so when several bits are set the
            // first match wins; NoBattery together with ButtonPowerOff gives Paused.
            if ((this.Instrument.LastBatteryStatus.BatteryFlag & Brimeto.Core.Battery.Flag.NoBattery) ==
                Brimeto.Core.Battery.Flag.NoBattery)
            {
                return ConnectionState.Paused;
            }

            if ((this.Instrument.LastBatteryStatus.BatteryFlag & Brimeto.Core.Battery.Flag.ButtonPowerOff) ==
                Brimeto.Core.Battery.Flag.ButtonPowerOff)
            {
                // The instrument was shut down by the power button
                return ConnectionState.Disconnected;
            }

            if ((this.Instrument.LastBatteryStatus.BatteryFlag & Brimeto.Core.Battery.Flag.SoftwarePowerOff) ==
                Brimeto.Core.Battery.Flag.SoftwarePowerOff)
            {
                // The instrument was shut down because of low battery or emergency
                return ConnectionState.Disconnected;
            }

            if ((this.Instrument.LastBatteryStatus.BatteryFlag & Brimeto.Core.Battery.Flag.SystemHeatCritical) ==
                Brimeto.Core.Battery.Flag.SystemHeatCritical)
            {
                // The instrument was shut down while heat is critical
                return ConnectionState.Disconnected;
            }

            // No shutdown flag is set, so the loss is treated as a link loss that may recover.
            return ConnectionState.Paused;
        }

        /// <summary>
        /// Polls the state once per second for at most 300 rounds, waiting before each check; the
        /// event is never signalled here, so WaitOne acts as a one-second sleep.
        /// </summary>
        private void ReEstablishConnection()
        {
            const int reEstablishConnectionLoopSleepInMilliseconds = 1000;
            const int reEstablishConnectionLoopCount = 300;

            var waitEvent = new ManualResetEvent(false);
            var reEstablishConnectionCount = 0;

            while (reEstablishConnectionCount < reEstablishConnectionLoopCount)
            {
                waitEvent.WaitOne(reEstablishConnectionLoopSleepInMilliseconds);

                // A Connected state means OnConnectionEvent saw the link come back; the derived
                // class then decides through OnLinkReestablished whether the sensor is usable
                // again.
                if (this.ConnectionState == ConnectionState.Connected)
                {
                    if (this.OnLinkReestablished())
                    {
                        return;
                    }

                    if (this.ConnectionState != ConnectionState.Paused)
                    {
                        break;
                    }
                }
                else if (this.ConnectionState == ConnectionState.Disconnected)
                {
                    break;
                }

                // The counter also advances after a false OnLinkReestablished that left the state
                // Paused, so those rounds count toward the 300.
                reEstablishConnectionCount++;
            }

            // Reached on timeout, on Disconnected, or when the derived class refused and left the
            // state other than Paused; the link is always closed and the state forced to
            // Disconnected.
            this.DoDisconnect(DisconnectMode.Normal);
            this.ConnectionState = ConnectionState.Disconnected;
        }

        /// <summary>
        /// Maps the event's request status and error info, together with the instrument's root
        /// causes, through the driver and raises the result as ErrorOccurred.
        /// </summary>
        public void FireSensorError(ErrorEvent errorEvent)
        {
            var exception = this.m_driver.MapToException(
                errorEvent.EventFiHeader.RequestStatus,
                errorEvent.ErrorInfo,
                this.Instrument.GetRootCause());
            this.FireSensorError(exception);
        }

        public void FireSensorError(BrasatecException exception)
        {
            var args = new SensorErrorEventArgs(this, exception);
            this.OnErrorOccurred(args);
        }

        /// <summary>
        /// Begins a command that carries no name; a busy instrument then gives the plain busy
        /// exception.
        /// </summary>
        public void CommandBegin()
        {
            this.CommandBegin(string.Empty);
        }

        /// <summary>
        /// Throws NotConnectedException unless Connected, then records the name and takes the lock.
        /// Each successful call must be matched by CommandEnd, or later commands and Disconnect
        /// keep failing with SensorBusyException; when this call throws, calling CommandEnd would
        /// clear the flag of the command that is still running.
        /// </summary>
        public void CommandBegin(string command)
        {
            this.CheckConnected();
            this.m_executingCommand = this.m_currentCommand;
            this.m_currentCommand = command;
            this.Lock();
        }

        /// <summary>
        /// The check and the set happen under lock(this), so two threads cannot both start a
        /// command. Beginning "Measure" right after "Search" gives "Executing operation 'Measure'
        /// failed because 'Search' is executing."; if either name is empty the plain busy exception
        /// is thrown.
        /// </summary>
        private void Lock()
        {
            lock (this)
            {
                if (this._executing)
                {
                    if (!string.IsNullOrEmpty(this.m_currentCommand) && !string.IsNullOrEmpty(this.m_executingCommand))
                    {
                        throw new SensorBusyException(
                                string.Format(
                                        "Executing operation '{0}' failed because '{1}' is executing.",
                                        this.m_currentCommand,
                                        this.m_executingCommand),
                                null);
                    }

                    throw new SensorBusyException();
                }

                this._executing = true;
            }
        }

        /// <summary>
        /// Paused, Connecting and Disconnecting all count as not connected.
        /// </summary>
        public void CheckConnected()
        {
            if (this.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
        }

        /// <summary>
        /// Clears the flag without checking which command set it.
        /// </summary>
        public void CommandEnd()
        {
            // Free lock on the Sensor
            lock (this)
            {
                this._executing = false;
            }
        }

        public override IEnumerable<ConnectionType> ListSupportedConnectionTypes()
        {
            return this.m_driver.ListAllConnectionTypes();
        }

        public override IEnumerable<DisconnectMode> ListSupportedDisconnectModes()
        {
            return this.m_driver.ListAllDisconnectModes();
        }

        public override IEnumerable<ConnectionParameterType> ListSupportedConnectionParameterTypes(ConnectionType connectionType)
        {
            // The driver's list is copied into an array before it is returned.
            return this.m_driver.ListAllConnectionParameterTypes(connectionType).ToArray();
        }

        /// <summary>
        /// Builds default parameters that Connect uses for anything the settings leave out. Serial
        /// port 1 becomes "COM1" in Connect; radio defaults are channel 1 and network 1 with ranges
        /// 0–63 and 0–255; pin, puk, Wi-Fi and diagnostic parameters are default-constructed, and
        /// any other type throws ArgumentException.
        /// </summary>
        public override IConnectionParameter CreateConnectionParameter(ConnectionParameterType connectionParameterType)
        {
            if (connectionParameterType == ConnectionParameterType.IPSettings)
            {
                var defaultEndPoint = XnpTcpLinkInfo.DefaultRemoteIPEndpoint;
                return new Brimeto.Brasatec.DriverCommon.Connection.ConnectionParameterIPSettings
                {
                    Host = defaultEndPoint.Address.ToString(),
                    Port = defaultEndPoint.Port
                };
            }

            if (connectionParameterType == ConnectionParameterType.SerialSettings)
            {
                return new Brimeto.Brasatec.DriverCommon.Connection.ConnectionParameterSerialSettings { Port = 1 };
            }

            if (connectionParameterType == ConnectionParameterType.RadioCommonSettings)
            {
                return new Brimeto.Brasatec.DriverCommon.Connection.ConnectionParameterRadioCommonSettings
                {
                    Channel = 1,
                    NetworkId = 1,
                    ChannelMaximum = 63,
                    ChannelMinimum = 0,
                    NetworkIdMinimum = 0,
                    NetworkIdMaximum = 255
                };
            }

            if (connectionParameterType == ConnectionParameterType.Pin)
            {
                return new Brimeto.Brasatec.DriverCommon.Connection.ConnectionParameterPin();
            }

            if (connectionParameterType == ConnectionParameterType.Puk)
            {
                return new Brimeto.Brasatec.DriverCommon.Connection.ConnectionParameterPuk();
            }

            if (connectionParameterType == ConnectionParameterType.WifiSettings)
            {
                return new Brimeto.Brasatec.DriverCommon.Connection.ConnectionParameterWifiSettings();
            }

            if (connectionParameterType == ConnectionParameterType.DiagnosticSettings)
            {
                return new Brimeto.Brasatec.DriverCommon.Connection.ConnectionParameterDiagnosticSettings();
            }

            throw new ArgumentException("Unsupported connection parameter type", "connectionParameterType");
        }

        /// <summary>
        /// Connects this sensor with the specified connection type, connection settings and
        /// sensor address.
        /// </summary>
        /// <param name="connectionSettings">The connection settings. Must not be <c>null</c>.</param>
        /// <exception cref="ArgumentNullException">connectionSettings</exception>
        /// <exception cref="AlreadyConnectedException">Can't connect because already connected!</exception>
        /// <exception cref="ArgumentException">Unknown or unsupported connection type!</exception>
        /// <exception cref="LinkInterruptedException"></exception>
        /// <exception cref="InterruptedByUserException"></exception>
        /// <exception cref="ResourceFailedException"></exception>
        /// <exception cref="RequestFailedException"></exception>
        public override void Connect(
            ConnectionSettings connectionSettings)
        {
            // Validation, settings storage and link construction all happen before the state
            // changes to Connecting, so failures up to the try block leave the state as it was.
            if (connectionSettings == null)
            {
                throw new ArgumentNullException("connectionSettings");
            }

            var state = this.ConnectionState;
            if (state != ConnectionState.Disconnected)
            {
                // Instrument was disconnected because of link error and has not re-connected since then. Try to connect again
                if (!this.XnpConnection.IsConnectionRestarted)
                {
                    throw new AlreadyConnectedException("Can't connect because already connected!");
                }
            }

            // The shared callback is reset at the start of each attempt, before this attempt can
            // be cancelled through CancelConnect.
            this.m_progressCallbackReestablishConnection.Reset();
            this.ConnectionSettings = connectionSettings;

            var type = connectionSettings.ConnectionType;

            // Missing pin or puk parameters are replaced by default-constructed ones, so pin.Pin
            // and puk.Puk can be read below without null checks.
            var pin = connectionSettings.GetParameter<Brimeto.Brasatec.Connection.IConnectionParameterPin>() ??
                      (Brimeto.Brasatec.Connection.IConnectionParameterPin)this.CreateConnectionParameter(ConnectionParameterType.Pin);
            var puk = connectionSettings.GetParameter<Brimeto.Brasatec.Connection.IConnectionParameterPuk>() ??
                      (Brimeto.Brasatec.Connection.IConnectionParameterPuk)this.CreateConnectionParameter(ConnectionParameterType.Puk);

            var newTrace =
                connectionSettings.GetParameter<Brimeto.Brasatec.Connection.IConnectionParameterDiagnosticSettings>() as
                Brimeto.Brasatec.DriverCommon.Connection.ConnectionParameterDiagnosticSettings;
            // The "as" cast yields null for diagnostic settings of any other implementation, and
            // then the traffic-logging flag keeps its previous value.
            if (newTrace != null)
            {
                if (newTrace.Contains("LOGTRAFFIC") &&
                    newTrace.Get<string>("LOGTRAFFIC") == "Off")
                {
                    this.m_trafficLogger = false;
                }
                else
                {
                    this.m_trafficLogger = true;
                }
            }

            LinkInfo info = null;
            // TCP and IP both build a TCP link from the IP settings, falling back to the default
            // remote endpoint.
            if ((type == ConnectionType.TCP) || (type == ConnectionType.IP))
            {
                var ipTcpHost = connectionSettings.GetParameter<Brimeto.Brasatec.Connection.IConnectionParameterIPSettings>();
                if (ipTcpHost == null)
                {
                    ipTcpHost = (Brimeto.Brasatec.Connection.IConnectionParameterIPSettings)this.CreateConnectionParameter(ConnectionParameterType.IPSettings);
                }

                var endPointLocal = XnpTcpLinkInfo.DefaultLocalIPEndpoint;
                // IPAddress.Parse accepts only a literal address, so a host name throws
                // FormatException here, outside the try block below.
                var endPointRemote = new IPEndPoint(IPAddress.Parse(ipTcpHost.Host), ipTcpHost.Port);
                info = new LinkInfo(
                    new XnpTcpLinkInfo(
                        endPointLocal,
                        endPointRemote),
                    pin.Pin,
                    puk.Puk);
            }
            else if (type == ConnectionType.Cirronet2400MHz)
            {
                // Both serial and radio settings fall back to defaults; the port number is
                // formatted as a COM name, so Port 3 gives "COM3".
                var serial =
                    connectionSettings.GetParameter<Brimeto.Brasatec.Connection.IConnectionParameterSerialSettings>() ??
                    (Brimeto.Brasatec.Connection.IConnectionParameterSerialSettings)this.CreateConnectionParameter(ConnectionParameterType.SerialSettings);
                var radio = connectionSettings.GetParameter<Brimeto.Brasatec.Connection.IConnectionParameterRadioCommonSettings>() ??
                            (Brimeto.Brasatec.Connection.IConnectionParameterRadioCommonSettings)this.CreateConnectionParameter(ConnectionParameterType.RadioCommonSettings);

                var carrierDetect = XnpCirronetLinkInfo.CarrierDetect.DCD;
                // Carrier detect is RING when this check returns true and DCD otherwise.
                if (BrimetoRt71GApi.IsRunningOnYuma2())
                    carrierDetect = XnpCirronetLinkInfo.CarrierDetect.RING;
                
                // Convert.ToSByte and Convert.ToByte throw OverflowException for out-of-range
                // values, such as channel 200 or network id 300.
                info = new LinkInfo(
                    new XnpCirronetLinkInfo(
                        string.Format("COM{0}", serial.Port),
                        Convert.ToSByte(radio.Channel),
                        Convert.ToByte(radio.NetworkId),
                        carrierDetect),
                    pin.Pin,
                    puk.Puk);
            }
            else
            {
                throw new ArgumentException("Unknown or unsupported connection type!", "connectionSettings");
            }

            // Cancellation is checked before DoConnect and again after it; a cancel that arrives
            // during DoConnect closes the new link and then throws. Any exception sets the state
            // to Disconnected and is rethrown.
            try
            {
                this.m_progressCallbackReestablishConnection.ThrowIfCanceled();

                // Connecting is set before DoConnect because CancelConnect only acts in this
                // state.
                this.ConnectionState = ConnectionState.Connecting;
                this.Logger.Info("SX10 LOG", "Connection type {0}", info.XnpLinkInfo.Description);
                this.DoConnect(info, this.m_progressCallbackReestablishConnection);

                if (this.m_progressCallbackReestablishConnection.IsCancelationRequested)
                {
                    this.DoDisconnect(DisconnectMode.Normal);
                    this.m_progressCallbackReestablishConnection.ThrowIfCanceled();
                }

                this.ConnectionState = ConnectionState.Connected;
            }
            catch
            {
                this.ConnectionState = ConnectionState.Disconnected;
                throw;
            }
        }

        /// <summary>
        /// Returns the first interface of type T in list order, or default when none matches;
        /// unlike GetInterface it does not require a connection.
        /// </summary>
        public T GetInterfaceInternal<T>()
            where T : IBrasatecInterface
        {
            return Enumerable.FirstOrDefault(Enumerable.OfType<T>(this.Interfaces));
        }

        public override T GetInterface<T>()
        {
            this.CheckConnected();
            return this.GetInterfaceInternal<T>();
        }

        /// <summary>
        /// Both listings yield every entry of Interfaces lazily, so they reflect the list as it is
        /// when enumerated.
        /// </summary>
        public override IEnumerable<InterfaceType> ListSupportedInterfaceTypes()
        {
            return this.Interfaces.Select(interf => interf.InterfaceType);
        }

        public override IEnumerable<InterfaceType> ListLicensedInterfaceTypes()
        {
            foreach (var @interface in this.Interfaces)
            {
                yield return @interface.InterfaceType;
            }
        }

        /// <summary>
        /// Outside Connecting this does nothing; inside it, only the shared callback is flagged and
        /// Connect reacts at its next check.
        /// </summary>
        public override void CancelConnect()
        {
            if (this.ConnectionState == ConnectionState.Connecting)
            {
                this.m_progressCallbackReestablishConnection.RequestCancelation();
            }
        }

        /// <summary>
        /// Checks run in order: a running command gives SensorBusyException, a state other than
        /// Connected or Paused gives NotConnectedException, and an unsupported mode gives
        /// NotSupportedModeException.
        /// </summary>
        public override void Disconnect(DisconnectMode disconnectMode)
        {
            if (this._executing)
            {
                throw new SensorBusyException();
            }

            if ((this.ConnectionState != ConnectionState.Connected) && (this.ConnectionState != ConnectionState.Paused))
            {
                throw new NotConnectedException();
            }

            if (!this.IsSupported(disconnectMode))
            {
                throw new NotSupportedModeException(string.Format("DisconnectMode: {0} not supported.", disconnectMode));
            }

            try
            {
                this.ConnectionState = ConnectionState.Disconnecting;
                this.DoDisconnect(disconnectMode);
                // ShutDown leaves the sensor Paused, every other mode Disconnected; any failure
                // sets the state to Connected and rethrows.
                this.ConnectionState = disconnectMode == DisconnectMode.ShutDown ?
                    ConnectionState.Paused : ConnectionState.Disconnected;
            }
            catch
            {
                this.ConnectionState = ConnectionState.Connected;
                throw;
            }
        }

        public override void Disconnect()
        {
            this.Disconnect(DisconnectMode.Normal);
        }

        /// <summary>
        /// Overridden to do specific connect operations.
        /// </summary>
        /// <param name="linkInfo">The link information.</param>
        /// <param name="callback">The callback.</param>
        /// <exception cref="SensorNotInitializedException"></exception>
        /// <exception cref="ConnectionLostException"></exception>
        /// <exception cref="InterruptedByUserException"></exception>
        /// <exception cref="ResourceFailedException"></exception>
        /// <exception cref="RequestFailedException"></exception>
        protected virtual void DoConnect(LinkInfo linkInfo, ProgressCallback callback)
        {
            // If InitInterfaces throws after the link is up, the link is closed before rethrowing,
            // so Connect can mark the sensor Disconnected without leaving the link open.
            this.XnpConnection.Connect(linkInfo, callback);

            try
            {
                this.InitInterfaces();
            }
            catch (Exception)
            {
                this.XnpConnection.Disconnect();
                throw;
            }
        }

        /// <summary>
        /// Also used by ReEstablishConnection and by a cancelled Connect, both with
        /// DisconnectMode.Normal.
        /// </summary>
        protected virtual void DoDisconnect(DisconnectMode mode)
        {
            this.XnpConnection.Disconnect(mode);
        }

        /// <summary>
        /// Base handling runs first, then the instrument's power data is updated.
        /// </summary>
        protected override void OnConnected()
        {
            base.OnConnected();
            this.Instrument.UpdatePower();
        }

        /// <summary>
        /// Clearing the battery status makes GetConnectionState fall back to the current state
        /// until a new status is read.
        /// </summary>
        protected override void OnDisconnecting()
        {
            this.Instrument.LastBatteryStatus = null;

            base.OnDisconnecting();
        }

        /// <summary>
        /// Reports broken capabilities; with none it returns without raising anything. Otherwise it
        /// raises one ErrorOccurred with code 0 whose message is "Instrument Errors:", one line per
        /// broken capability, and, when root causes exist, a final "RootCauses: a, b" line.
        /// </summary>
        private void InitInterfaces()
        {
            var brokenCapabilities = this.Instrument.GetBrokenCapabilities();
            if (!brokenCapabilities.Any())
            {
                return;
            }

            var errorMessages =
                brokenCapabilities.Select(this.GetMessageForCapability)
                    .ToArray();

            var rootCauses = this.Instrument.GetRootCause();

            var innerErrorMessage = string.Join(Environment.NewLine, errorMessages);
            if (rootCauses.Count > 0)
            {
                innerErrorMessage += Environment.NewLine;
                innerErrorMessage += "RootCauses: ";
                innerErrorMessage += string.Join(", ", rootCauses.ToArray());
            }

            this.OnErrorOccurred(new SensorErrorEventArgs(this, new BrasatecException("Instrument Errors:" + Environment.NewLine + innerErrorMessage, 0)));
        }

        /// <summary>
        /// Builds "Name [id]", then appends each calibration status that is not Ok and the names of
        /// any dependencies that are themselves broken. A capability with id 5 and a failed user
        /// calibration gives "Name [5] (UserCalibration: status)" with the enum name and status
        /// text filled in.
        /// </summary>
        private string GetMessageForCapability(CapabilityV2 cap)
        {
            var text = string.Empty;
            var txt = text + GetCapabilityName((ushort)cap.Id) + " [" + ((cap.Id == null) ? null : cap.Id.ToString()) + "]";
            if (cap.UserCalibrated != CapabilityStatus.Ok)
            {
                txt = string.Format(CultureInfo.InvariantCulture, "{0} (UserCalibration: {1})", txt, cap.UserCalibrated);
            }

            if (cap.FactoryCalibrated != CapabilityStatus.Ok)
            {
                txt = string.Format(CultureInfo.InvariantCulture, "{0} (FactoryCalibration: {1})", txt, cap.FactoryCalibrated);
            }

            if (cap.Dependencies.Any())
            {
                // The broken list is fetched again for each capability that has dependencies, and
                // dependencies that are not broken are left out of the message.
                var broken = this.Instrument.GetBrokenCapabilities();
                var array = cap.Dependencies.Where((TU16 d) => broken.Any((c) => c.Id == (TU16)d.Value))
                    .Select((TU16 id) => GetCapabilityName((ushort)id))
                    .ToArray();

                if (array.Any())
                {
                    txt += string.Format(CultureInfo.InvariantCulture, " Dependencies: {0}", string.Join("; ", array));
                }
            }

            return txt;
        }

        /// <summary>
        /// Enum.Parse accepts a numeric string even when no member has that value, so an undefined
        /// id 42 yields "42"; "Unknown" is returned only when parsing itself throws.
        /// </summary>
        private static string GetCapabilityName(int id)
        {
            try
            {
                return Enum.Parse(typeof(TCapabilityId), id.ToString(CultureInfo.InvariantCulture), false).ToString();
            }
            catch
            {
                return "Unknown";
            }
        }

        /// <summary>
        /// Retries a function in case of recoverable sensor errors.
        /// </summary>
        /// <param name="tries">The max tries until the function should be successful.</param>
        /// <param name="functionToRetry">The function to retry.</param>
        public void RetryRecover(int tries, Func<bool> functionToRetry)
        {
            while (tries-- > 0)
            {
                try
                {
                    if (functionToRetry())
                    {
                        return;
                    }
                }
                catch (Exception)
                {
                    if (this.ConnectionState != ConnectionState.Connected)
                    {
                        return;
                    }
                }
            }
        }

        /// <summary>
        /// Maps the error event to an exception and add the text such that info about the command is
        /// logged as well.
        /// </summary>
        /// <param name="status"></param>
        /// <param name="genericError"></param>
        /// <param name="message"></param>
        /// <param name="rootCauses"></param>
        /// <returns></returns>
        public BrasatecException MapToException(
            Brimeto.Core.XnpProtocol.RequestStatus status,
            Brimeto.Core.XnpProtocol.GenericError genericError,
            string message,
            List<string> rootCauses)
        {
            // A null error is replaced with a new one so the message can still be attached.
            if (genericError == null)
            {
                genericError = new Brimeto.Core.XnpProtocol.GenericError();
            }

            // The caller's GenericError is modified in place: message "Measure" with ErrorString
            // "timeout" becomes "Measure(timeout) ", and an empty message gives "(timeout) ".
            genericError.ErrorString = (TStringA)string.Format("{0}({1}) ", message, genericError.ErrorString);
            return this.m_driver.MapToException(status, genericError, rootCauses);
        }

        /// <summary>
        /// Maps the error event to an exception and add the text such that info about the command is
        /// logged as well.
        /// </summary>
        /// <param name="status"></param>
        /// <param name="genericError"></param>
        /// <param name="rootCauses"></param>
        /// <returns></returns>
        public BrasatecException MapToException(
            Brimeto.Core.XnpProtocol.RequestStatus status,
            Brimeto.Core.XnpProtocol.GenericError genericError,
            List<string> rootCauses)
        {
            return this.MapToException(status, genericError, string.Empty, rootCauses);
        }

        /// <summary>
        /// Maps the status with the root causes the connection last read.
        /// </summary>
        public BrasatecException MapToException(
            Brimeto.Core.XnpProtocol.RequestStatus status,
            Brimeto.Core.XnpProtocol.GenericError genericError)
        {
            // Uses the root causes the XNP connection holds at the time of the call.
            return this.MapToException(status, genericError, string.Empty, this.XnpConnection.RootCauses);
        }

        /// <summary>
        /// Does nothing when called with false. With true, a Connected sensor is disconnected
        /// first, then instrument and connection are disposed and the interface list cleared; a
        /// Paused sensor is not disconnected here.
        /// </summary>
        protected override void Dispose(
            bool disposing)
        {
            if (!disposing)
            {
                return;
            }

            // A connection needs to be terminated before the other instances may need to be disposed.
            if (this.ConnectionState == ConnectionState.Connected)
            {
                // While a command holds the executing flag, Disconnect throws SensorBusyException,
                // and Dispose then exits before the disposals below.
                this.Disconnect();
            }

            this.Instrument.Dispose();

            this.XnpConnection.Dispose();
            this.Interfaces.Clear();
        }
    }
}
