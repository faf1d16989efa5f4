/*
 * Manages one session with a single instrument over an Xnp client. The constructor creates the
 * client and routes its connection, traffic and trace callbacks to this object's events. Connect
 * loads protocol assemblies and connects, answering PIN/PUK queries from the link info. It then
 * reads the time offset, instrument info, capabilities and service date, subscribes to device
 * events and enables power information, in that order, and disconnects if any step fails. The
 * capability arrays loaded there drive IsSimulator and Supports, which the later steps use. The
 * request helpers turn a failed IRequestInfo into the driver's mapped exception, or into
 * NotConnectedException once the link is gone.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using Brimeto.Xnp.Wrapper;
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.Driver.XNPCommon
{
    internal partial class Connection : IDisposable
    {
        /// <summary>
        /// Default in seconds
        /// </summary>
        internal const int DefaultSessionTimeoutSeconds = 300;

        /// <summary>
        /// Stores the raw connection to the xnp guest service.
        /// </summary>
        private readonly Brimeto.Xnp.Wrapper.XnpClientHandlerUser xnpClient;

        /// <summary>
        /// Holds the name of the sensor (instrument) we plan to connect to.
        /// </summary>
        private readonly string instrumentName;

        /// <summary>
        /// Stores an instance of the actual instrument.
        /// </summary>
        private readonly DriverBase _instrument;

        /// <summary>
        /// Gets the assembly in which the instrument was found. THis is used for extensions.
        /// </summary>
        private readonly Assembly _driverAssembly;

        /// <summary>
        /// Signature of SensorError, which the battery polling callback raises with a mapped
        /// exception when a status request fails while the link is still up.
        /// </summary>
        internal delegate void SensorErrorDelegate(BrasatecException exception);

        /// <summary>
        /// Polling timer created only when the instrument reports the simulator capability; real
        /// instruments push power events instead. DisablePowerInformation disposes it and sets it
        /// back to null.
        /// </summary>
        private Timer _batteryTimer;
        /// <summary>
        /// Cleared at the start of Connect. While it is true, IsConnected reports false even if the
        /// client link itself is still up.
        /// </summary>
        private bool _isDisconnecting;
        /// <summary>
        /// Kept from Connect so that PinPukQuery, called back during the client handshake, can read
        /// the supplied PIN/PUK and clear each one after offering it.
        /// </summary>
        private LinkInfo _linkInfo;
        /// <summary>
        /// Last lock status passed to PinPukQuery; ProcessAccessDenied reads it to fill the
        /// AuthorizationException flags.
        /// </summary>
        private Brimeto.Core.SupervisorManagement.PinPukStatus pinPukStatus;
        /// <summary>
        /// Tries remaining as last reported to PinPukQuery, copied into the AuthorizationException
        /// on access denied.
        /// </summary>
        private int pinTriesRemaining;
        /// <summary>
        /// Shared by SendRequestAndWaitForEvent: each call resets it before sending, and the
        /// temporary FiEvent handler sets it when a terminating event arrives.
        /// </summary>
        public readonly System.Threading.ManualResetEvent EventResetEvent = new System.Threading.ManualResetEvent(false);

        /// <summary>
        /// Raised from HandleConnectionEvent with this Connection as sender, and only for events
        /// coming from the owned client.
        /// </summary>
        public event Brimeto.Xnp.Wrapper.XnpConnectionEventHandler ConnectionEvent;
        public event Brimeto.Xnp.Wrapper.XnpServerEventHandler ServerEvent;
        public event Brimeto.Xnp.Wrapper.XnpTrafficCallback TrafficEvent;
        /// <summary>
        /// Fed from TraceEvt on a thread-pool task. IsTraceActive answers true only while this and
        /// IsTraceActiveEvent both have subscribers.
        /// </summary>
        public event Brimeto.Xnp.XnpClient.Interop.XnpClientApi.XnpClientTraceEventCallback TraceEvent;
        public event Brimeto.Xnp.XnpClient.Interop.XnpClientApi.XnpClientIsTraceActiveCallback IsTraceActiveEvent;
        /// <summary>
        /// Raised from pushed PowerChanged events, from the simulator polling timer, and
        /// synchronously from UpdatePower.
        /// </summary>
        public event EventHandler<BatteryStatusUpdateEventArgs> BatteryUpdated;
        public event SensorErrorDelegate SensorError;

        /// <summary>
        /// Wires every client callback before any connect, so traffic, trace and connection events
        /// from the very first handshake reach this object. The session name is the instrument name
        /// followed by " BRASATEC driver", and the session timeout is DefaultSessionTimeoutSeconds
        /// (300 s). IsConnectionRestarted starts false, so the first Connect runs the full
        /// handshake instead of SwitchLinkTo.
        /// </summary>
        public Connection(Assembly assembly, DriverBase welvotroInstrument)
        {
            this._driverAssembly = assembly;
            this._instrument = welvotroInstrument;
            instrumentName = welvotroInstrument.Name();
            //  setup Xnp client
            xnpClient = new Brimeto.Xnp.Wrapper.XnpClientHandlerUser(string.Format("{0} BRASATEC driver", instrumentName), DefaultSessionTimeoutSeconds);
            // HandleConnectionEvent filters on the sender, so only events from this client are
            // re-raised.
            xnpClient.ConnectionEvent += this.HandleConnectionEvent;
            xnpClient.SetTrafficCallback(new Brimeto.Xnp.Wrapper.XnpTrafficCallback(this.TrafficT));
            xnpClient.SetIsTraceActiveCallback(new Brimeto.Xnp.XnpClient.Interop.XnpClientApi.XnpClientIsTraceActiveCallback(this.IsTraceActive));
            xnpClient.SetTraceEventCallback(new Brimeto.Xnp.XnpClient.Interop.XnpClientApi.XnpClientTraceEventCallback(this.TraceEvt));

            this.IsConnectionRestarted = false;
        }

        /// <summary>
        /// Joins the tag and the number by their string forms with no separator; for example, a tag
        /// "V" and a number 2 give "V2".
        /// </summary>
        public string GetLinkProtocol()
        {
            var proto = this.xnpClient.GetLinkProtocol();
            return $"{proto.VersionTypeTag}{proto.VersionNumberId}";
        }

        /// <summary>
        /// Forwards traffic on a thread-pool task so the client's callback thread is not held by
        /// subscribers. The length and buffer are captured as given.
        /// </summary>
        private void TrafficT(int length, byte[] data)
        {
            Task.Run((Action)(() => this.TrafficEvent(length, data)));
        }

        /// <summary>
        /// Skips task creation when nobody listens; otherwise the subscriber runs on a thread-pool
        /// task with the captured arguments.
        /// </summary>
        private void TraceEvt(uint traceMask, UInt16 channel, int traceEventLength, byte[] traceEventBuffer)
        {
            if (this.TraceEvent != null)
            {
                Task.Run((Action) (() => this.TraceEvent(traceMask, channel, traceEventLength, traceEventBuffer)));
            }
        }

        /// <summary>
        /// Returns false unless both the activity query and the trace event have subscribers, so
        /// the client is never told tracing is active when nobody would receive the events.
        /// </summary>
        private bool IsTraceActive(uint traceMask, UInt16 channel)
        {
            if (this.IsTraceActiveEvent != null && this.TraceEvent != null)
            {
                return this.IsTraceActiveEvent(traceMask, channel);
            }
            return false;
        }

        /// <summary>
        /// Gets infos about the instrument.
        /// </summary>
        /// <value>
        /// Information about the instrument.
        /// </value>
        public string SensorDataFirmware
        { get; private set; }
        /// <summary>
        /// Gets the type/model of the instrument.
        /// </summary>
        /// <value>
        /// The <see cref="SensorData"/>.
        /// </value>
        public string SensorDataModel
        { get; private set; }
        /// <summary>
        /// Gets the name of this particular instrument.
        /// </summary>
        /// <value>
        /// The <see cref="SensorData"/>.
        /// </value>
        public string SensorDataName
        { get; private set; }
        /// <summary>
        /// Gets the serial number of the sensor (instrument).
        /// </summary>
        /// <value>
        /// Serial number of the instrument
        /// </value>
        public string SensorDataSerial
        { get; private set; }
        /// <summary>
        /// Gets the time offset between the time of the local machine and the remote sensor (instrument).
        /// </summary>
        /// <value>
        /// System time offset.
        /// </value>
        public TimeSpan SensorSystemTimeOffset
        { get; private set; }
        /// <summary>
        /// Gets the date of the next service due on the sensor.
        /// </summary>
        public Brimeto.Core.CommonTypes.TSyncTime SensorServiceDate
        { get; private set; }

        /// <summary>
        /// Filled from GetCapabilitiesV2 in LoadCapabilitiesEx; null until that has run.
        /// </summary>
        public Brimeto.Core.CommonTypes.CapabilityV2[] ActualCapabilities
        { get; private set; }
        /// <summary>
        /// Main capabilities from GetCapabilitiesEx. Supports checks ids and the Valid status
        /// against this array, so it must be loaded first.
        /// </summary>
        public Brimeto.Core.CommonTypes.CapabilityV2[] ValidCapabilities
        { get; private set; }
        /// <summary>
        /// Functional capabilities from GetCapabilitiesEx. IsSimulator searches this array, so
        /// calling it before LoadCapabilitiesEx fails on the null array.
        /// </summary>
        public Brimeto.Core.CommonTypes.CapabilityV2[] FunctionalCapabilities
        { get; private set; }
        /// <summary>
        /// Detected capabilities that the root-cause responses name as affected main capabilities,
        /// with MainWiFi always excluded.
        /// </summary>
        public Brimeto.Core.CommonTypes.CapabilityV2[] BrokenCapabilities
        { get; private set; }
        /// <summary>
        /// Root-cause ids as invariant-culture decimal strings. They are passed to every
        /// MapToException call, so error reports carry the causes found by the last capability
        /// load; the list is null before the first load.
        /// </summary>
        public List<string> RootCauses
        {
            get;
            set;
        }
        /// <summary>
        /// True when the link info passed to Connect is an XnpCirronetLinkInfo.
        /// </summary>
        public bool UsesCirronet
        { get; private set; }
        /// <summary>
        /// Indicates if we have an active connection
        /// </summary>
        /// <returns>true, if the guest service and sensor/instrument are connected, false otherwise</returns>
        public bool IsConnected
        {
            // Both conditions are needed: the client may still report a link while a disconnect is
            // in progress, and during that time requests must be treated as not connected.
            get { return (this.xnpClient.IsConnected && !this._isDisconnecting); }
        }
        /// <summary>
        /// When true, Connect only switches the existing client to the new link and rereads
        /// nothing.
        /// </summary>
        public bool IsConnectionRestarted
        { get; private set; }

        private void HandleConnectionEvent(object sender, Brimeto.Xnp.Wrapper.XnpConnectionInfo info)
        {
            if (sender == this.xnpClient)
            {
                this.ConnectionEvent?.Invoke(this, info);
            }
        }

        /// <summary>
        /// Returns the Devices array from the supervisor's device info response; the request info
        /// of the call is not examined here.
        /// </summary>
        public Brimeto.Core.Supervisor.DeviceInfo[] GetDevices()
        {
            Brimeto.Core.Supervisor.GetDeviceInfo_Response responseData;
            this.xnpClient.SupervisorHandler.GetDeviceInfo(out responseData);
            return responseData.Devices;
        }

        /// <summary>
        /// Creates initial connection
        /// </summary>
        /// <param name="linkInfo">Contains collected link information.</param>
        /// <param name="callback">Progress callback for displaying the connection progress.</param>
        /// <exception cref="Brimeto.Brasatec.Connection.AuthorizationException">If authorization fails.</exception>
        /// <remarks>
        /// If cancellation is requested through <paramref name="callback"/> during execution, the connect operation is canceled.
        /// </remarks>
        public void Connect(LinkInfo linkInfo, ProgressCallback callback)
        {
            // Locals filled later so the access-denied path knows whether a PIN or PUK was
            // supplied even after PinPukQuery has cleared them on the link info.
            string pin = null;
            string puk = null;
            this.UsesCirronet = linkInfo.XnpLinkInfo is XnpCirronetLinkInfo;
            // Stored before connecting because PinPukQuery reads and clears the PIN/PUK through
            // this field during the handshake.
            this._linkInfo = linkInfo;
            this._isDisconnecting = false;
            try
            {
                // Restart path: switches the live client to the new link and returns at once,
                // without reloading assemblies or rereading instrument data. A failed switch
                // result is mapped and thrown, and the outer catch then disconnects.
                if (IsConnectionRestarted)
                {
                    var switchResult = this.xnpClient.SwitchLinkTo(linkInfo.XnpLinkInfo);
                    if (switchResult != Brimeto.Xnp.XnpClient.Interop.XnpClientResult.Ok)
                    {
                        throw this._instrument.MapToException(switchResult);
                    }
                    return;
                }

                ((Brimeto.Xnp.Wrapper.IXnpClientProtocolHandler)this.xnpClient).LoadAssembly(typeof(Connection).GetTypeInfo().Assembly);
                ((Brimeto.Xnp.Wrapper.IXnpClientProtocolHandler)this.xnpClient).LoadAssembly(this._driverAssembly);

                // Copied before the client connects, because PinPukQuery empties _linkInfo.Pin and
                // Puk once it has offered them.
                pin = linkInfo.Pin;
                puk = linkInfo.Puk;

                //  throw program exception before starting long operations!
                callback.ThrowIfCanceled();


                // The cancel delegate is registered only for the duration of the client connect,
                // so a cancel in that window calls CancelConnect on the client.
                callback.AddCancelDelegate(this.CancelRequested);
                // The access level callback answers 0 for every level and seed. PIN/PUK queries go
                // to PinPukQuery.
                Brimeto.Xnp.Wrapper.IRequestInfo result = this.xnpClient.Connect(
                    linkInfo.XnpLinkInfo,
                    (Brimeto.Xnp.Wrapper.AccessLevelCallback) ((Brimeto.Core.CommonTypes.InstrumentAccessLevel level, uint seed) => 0U),
                    new Brimeto.Xnp.Wrapper.PinPukCallback(this.PinPukQuery));
                callback.RemoveCancelDelegate(this.CancelRequested);

                if (!result.IsOk)
                {
                    if (result.ErrorInfo != null)
                    {
                        // Error code 28 is the case the next comment calls access denied.
                        // ProcessAccessDenied always throws, so the generic MapToException below
                        // is reached only for other codes or when ErrorInfo is null.
                        if (result.ErrorInfo.ErrorCode == 28)
                        {
                            //  Access denied -> map to access exception, with important information!
                            this.ProcessAccessDenied(pin, puk);
                        }
                    }

                    //  Throw the respective exception type based on the error that happened.
                    throw this._instrument.MapToException(result.Status, result.ErrorInfo, RootCauses);
                }

                // Order matters: capabilities are loaded before UpdateServiceDate and
                // EnablePowerInformation, because those read the capability arrays through
                // Supports and IsSimulator. Events are subscribed before power information is
                // enabled, so pushed power events find their handler. Any failure or cancel here
                // disconnects and rethrows.
                try
                {
                    callback.ThrowIfCanceled();
                    this.UpdateTimeOffset();

                    this.UpdateReceiverAndFirmwareVersion();

                    this.LoadCapabilitiesEx();

                    this.UpdateServiceDate();
                    callback.ThrowIfCanceled();

                    this.SubscribeToDeviceEvents();

                    this.EnablePowerInformation();
                    callback.ThrowIfCanceled();
                }
                catch (System.Exception)
                {
                    this.Disconnect();
                    throw;
                }
                return;
            }
            catch (System.Exception)
            {
                // Any exception, including cancellation, mapped errors and AuthorizationException,
                // ends with Disconnect before it propagates, so a failed Connect does not leave a
                // half-open session.
                Disconnect();
                throw;
            }
        }

        /// <summary>
        /// Always throws. The flags tell, in order, whether the PIN is locked, whether it is locked
        /// although a PIN was supplied, whether the PUK is locked, and whether it is locked
        /// although a PUK was supplied. For example, a PinLocked status with a non-empty pin sets
        /// the first two flags and leaves both PUK flags false.
        /// </summary>
        private void ProcessAccessDenied(string pin, string puk)
        {
            throw new Brimeto.Brasatec.Connection.AuthorizationException(
                "Accees denied",
                0,
                this.pinTriesRemaining,
                (this.pinPukStatus == Brimeto.Core.SupervisorManagement.PinPukStatus.PinLocked),
                !string.IsNullOrEmpty(pin) && (this.pinPukStatus == Brimeto.Core.SupervisorManagement.PinPukStatus.PinLocked),
                this.pinPukStatus == Brimeto.Core.SupervisorManagement.PinPukStatus.PukLocked,
                !string.IsNullOrEmpty(puk) && (this.pinPukStatus == Brimeto.Core.SupervisorManagement.PinPukStatus.PukLocked));
        }

        /// <summary>
        /// Reads the current session id from the supervisor and joins that session with the default
        /// 300 s timeout. A failure in either step throws the mapped exception, and the join is not
        /// attempted if the read failed.
        /// </summary>
        private void UpdateSessionId(Brimeto.Xnp.Wrapper.IXnpClient xnpClient)
        {
            if (xnpClient == null)
            {
                throw new System.ArgumentNullException("xnpClient");
            }

            Brimeto.Core.Supervisor.SessionInfo sessionInfo;
            Brimeto.Xnp.Wrapper.IRequestInfo requestInfo = xnpClient.SupervisorHandler.GetSessionInfo(out sessionInfo);

            if (!requestInfo.IsOk)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, RootCauses);
            }

            requestInfo = xnpClient.JoinSession((uint)sessionInfo.SessionId, DefaultSessionTimeoutSeconds);
            if (!requestInfo.IsOk)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, RootCauses);
            }
        }

        /// <summary>
        /// Does nothing when the service-date capability is not valid. A simulator counts as
        /// supporting every capability, so a simulator always sends the request.
        /// </summary>
        private void UpdateServiceDate()
        {
            if (!Supports(Brimeto.Core.CoreCommon.CapabilityId.MainMaintenanceServiceDate))
            {
                return;
            }

            var serviceDateRequest = new Brimeto.Core.Supervisor.GetNextServiceDate_Request();
            Brimeto.Core.Supervisor.GetNextServiceDate_Response response;
            Brimeto.Xnp.Wrapper.IRequestInfo requestInfo = SendRequestWithInfo(serviceDateRequest, xnpClient.SupervisorHandler, out response);
            if (!requestInfo.IsOk)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, "LoadServiceInfos failed;", RootCauses);
            }

            // Kept as the raw TSyncTime from the response, without conversion to local time.
            this.SensorServiceDate = response.NextServiceDate;
        }

        /// <summary>
        /// Gets the instrument time and calculates the sensor (instrument) offset
        /// </summary>
        private void UpdateTimeOffset()
        {
            // Timestamps taken on both sides of the request bound the round trip. For example, a
            // 200 ms round trip gives halfResponseTime = 100 ms; the helper turns the instrument's
            // SystemTime and that 100 ms into correctedLocalTime, and the offset is that value
            // minus the pre-request time. If correctedLocalTime lands 5.1 s after
            // timeBeforeRequest, the offset is +5.1 s.
            var getSystemTimeRequest = new Brimeto.Core.Supervisor.GetSystemTime_Request();
            var timeBeforeRequest = DateTime.UtcNow;

            Brimeto.Types.Devices.IResponseData getSystemTimeResponseData;
            var getSystemTimeRequestInfo = SendRequestWithInfo(getSystemTimeRequest, xnpClient.SupervisorHandler, out getSystemTimeResponseData);
            if (!getSystemTimeRequestInfo.IsOk)
            {
                throw this._instrument.MapToException(getSystemTimeRequestInfo.Status, getSystemTimeRequestInfo.ErrorInfo, "GetSystemTime failed;", RootCauses);
            }
            var timeAfterRequest = DateTime.UtcNow;
            var getSystemTimeResponse = getSystemTimeResponseData as Brimeto.Core.Supervisor.GetSystemTime_Response;
            // A response of another type leaves SensorSystemTimeOffset at its previous value and
            // raises no error.
            if (getSystemTimeResponse == null)
            {
                return;
            }

            var responseTime = timeAfterRequest - timeBeforeRequest;
            var halfResponseTime = TimeSpan.FromMilliseconds(responseTime.TotalMilliseconds / 2.0);
            DateTime correctedLocalTime; // estimate local time at half sensor response time
            Brimeto.Brasatec.Driver.SXSeries.Helper.SyncTimeToUtcDateTime(getSystemTimeResponse.SystemTime, halfResponseTime, out correctedLocalTime);
            this.SensorSystemTimeOffset = correctedLocalTime - timeBeforeRequest;
        }

        /// <summary>
        /// Reads firmware version, model, name and serial number of the sensor (instrument).
        /// </summary>
        private void UpdateReceiverAndFirmwareVersion()
        {
            // Fills the four SensorData properties from one GetInstrumentInfo response. If the
            // response has an unexpected type, they keep their previous values.
            var getInstrumentInfoRequest = new Brimeto.Core.Supervisor.GetInstrumentInfo_Request();
            Brimeto.Types.Devices.IResponseData getInstrumentInfoResponseData;
            var requestInfo = SendRequestWithInfo(getInstrumentInfoRequest, xnpClient.SupervisorHandler, out getInstrumentInfoResponseData);
            if (!requestInfo.IsOk)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, "GetInstrumentInfo failed;", RootCauses);
            }

            var getInstrumentInfoResponse = getInstrumentInfoResponseData as Brimeto.Core.Supervisor.GetInstrumentInfo_Response;
            if (getInstrumentInfoResponse == null)
            {
                return;
            }

            this.SensorDataFirmware = (string)getInstrumentInfoResponse.FirmwareVersion;
            this.SensorDataModel = (string)getInstrumentInfoResponse.ModelName;
            this.SensorDataName = (string)getInstrumentInfoResponse.InstrumentName;
            // The model number comes first, then the serial zero-padded to at least five digits
            // with no separator. Model 12 and serial 345 give "1200345"; a six-digit serial such
            // as 123456 is not cut and gives "12123456".
            this.SensorDataSerial = string.Format("{0}{1:00000}", getInstrumentInfoResponse.ModelNumber.Value, getInstrumentInfoResponse.SerialNumber.Value);
        }

        /// <summary>
        /// Attempts to load the sensor (instrument) capabilities.
        /// </summary>
        internal void LoadCapabilitiesEx()
        {
            //  Here we determine which capabilities the sensor offers to us.
            //  Depending on the capabilities, BRASATEC can ask for specific features.

            var getCapabilitiesRequest = new Brimeto.Core.Supervisor.GetCapabilitiesV2_Request();
            // The first response gives ActualCapabilities and the DetectedCapabilities lists used
            // at the end to pick broken capabilities.
            Brimeto.Core.Supervisor.GetCapabilitiesV2_Response getCapabilitiesResponse;
            Brimeto.Xnp.Wrapper.IRequestInfo requestInfo = SendRequestWithInfo(getCapabilitiesRequest, xnpClient.SupervisorHandler, out getCapabilitiesResponse);

            if (!requestInfo.IsOk)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, "GetCapabilities failed;", RootCauses);
            }

            this.ActualCapabilities = getCapabilitiesResponse.ActualCapabilities;

            // Main Capabilities ----------------------------------
            //  Get all instrument capabilities that the instrument has and are valid.
            var getCapabilitiesExRequest = new Brimeto.Core.Supervisor.GetCapabilitiesEx_Request(
                    (Brimeto.Types.TBool)true,
                    Brimeto.Core.CommonTypes.CapabilityType.Main,
                    new Brimeto.Types.TArray<Brimeto.Types.TU16>());
            // The same GetCapabilitiesEx request shape is sent twice, once for Main and once for
            // Functional capabilities, each with an empty id array; every response is checked
            // before its array is stored.
            Brimeto.Core.Supervisor.GetCapabilitiesEx_Response getCapabilitiesExResponse;
            requestInfo = SendRequestWithInfo(getCapabilitiesExRequest, xnpClient.SupervisorHandler, out getCapabilitiesExResponse);

            if (!requestInfo.IsOk)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, "GetCapabilitiesEx failed;", RootCauses);
            }

            this.ValidCapabilities = getCapabilitiesExResponse.Caps;

            // Functional Capabilities ----------------------------
            getCapabilitiesExRequest = new Brimeto.Core.Supervisor.GetCapabilitiesEx_Request(
                    (Brimeto.Types.TBool)true,
                    Brimeto.Core.CommonTypes.CapabilityType.Functional,
                    new Brimeto.Types.TArray<Brimeto.Types.TU16>());
            Brimeto.Core.Supervisor.GetCapabilitiesEx_Response getFunctionalCapabilitiesExResponse;

            requestInfo = SendRequestWithInfo(getCapabilitiesExRequest, xnpClient.SupervisorHandler, out getFunctionalCapabilitiesExResponse);
            if (!requestInfo.IsOk)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, "GetCapabilitiesEx failed;", RootCauses);
            }

            FunctionalCapabilities = getFunctionalCapabilitiesExResponse.Caps;

            // We keep a list of cause (list of numbers) which we can output in the error message 
            // this is an XNP define so does not need to be human readable
            var rootCauses = new List<int>();
            var brokenMainCapabilities = new List<int>();

            // Determine broken capabilities.
            var capabilitiesV2 = getCapabilitiesExResponse.Caps
                .Where(cap => cap.Id == (Brimeto.Types.TU16)(ushort)Brimeto.Core.CoreCommon.CapabilityId.MainOperationalSummary);
            capabilitiesV2.ToList().ForEach(delegate (Brimeto.Core.CommonTypes.CapabilityV2 cap)
                {
                    if (cap.FactoryCalibrated == Brimeto.Core.CommonTypes.CapabilityStatus.NotOk)
                    {
                        this.GetRootCauseSingleType(Brimeto.Core.Supervisor.CapabilityStatusType.FactoryCalibration, ref rootCauses, ref brokenMainCapabilities);
                    }
                    if (cap.Valid == Brimeto.Core.CommonTypes.CapabilityStatus.NotOk)
                    {
                        this.GetRootCauseSingleType(Brimeto.Core.Supervisor.CapabilityStatusType.Valid, ref rootCauses, ref brokenMainCapabilities);
                    }
                    if (cap.UserCalibrated == Brimeto.Core.CommonTypes.CapabilityStatus.NotOk)
                    {
                        this.GetRootCauseSingleType(Brimeto.Core.Supervisor.CapabilityStatusType.UserCalibration, ref rootCauses, ref brokenMainCapabilities);
                    }
                });
            // Flattens every detected capability list and keeps the entries whose id the
            // root-cause responses named. An id found in more than one list appears once per list.
            var detectedCapabilities = getCapabilitiesResponse.DetectedCapabilities
                .SelectMany(delegate (Brimeto.Core.CommonTypes.CapabilityListV2 detectedCapabilityList)
                {
                    return detectedCapabilityList.Capabilities.Where((Func<Brimeto.Core.CommonTypes.CapabilityV2, bool>)(capability => brokenMainCapabilities.Contains((ushort)capability.Id)));
                })
                .ToArray<Brimeto.Core.CommonTypes.CapabilityV2>();
            // update properties
            this.BrokenCapabilities = detectedCapabilities
                .Where(cap => cap.Id != (Brimeto.Types.TU16)(ushort)Brimeto.Core.CoreCommon.CapabilityId.MainWiFi)
                .ToArray();
            // Replaces the whole list on every load. An id 17 becomes "17", and with no NotOk
            // status the list becomes empty.
            this.RootCauses = rootCauses.Select(cause => cause.ToString(CultureInfo.InvariantCulture)).ToList();
        }

        /// <summary>
        /// Sends one CapabilityRootCause request for the given status type and throws the mapped
        /// exception if it fails. Root-cause ids and affected main-capability ids are truncated to
        /// ushort and appended only if not already present. A null list is skipped rather than
        /// created.
        /// </summary>
        private void GetRootCauseSingleType(Brimeto.Core.Supervisor.CapabilityStatusType statusType, ref List<int> rootCauses, ref List<int> mainCapabilities)
        {
            var getRootCauseRequestData = new Brimeto.Core.Supervisor.CapabilityRootCause_Request(statusType);


            Brimeto.Core.Supervisor.CapabilityRootCause_Response getRootCauseResponse;
            var requestInfo = this.SendRequestWithInfo(getRootCauseRequestData, this.xnpClient.SupervisorHandler, out getRootCauseResponse);
            if (!requestInfo.IsOk)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, "CapabilityRootCause failed;", RootCauses);
            }

            var size = getRootCauseResponse.RootCauses.Length;
            for (var i = 0; i < size; i++)
            {
                var rootCauseId = getRootCauseResponse.RootCauses[i];
                if (rootCauses != null && !rootCauses.Contains((ushort)rootCauseId))
                {
                    rootCauses.Add((ushort)rootCauseId);
                }
            }

            var capabilitySize = getRootCauseResponse.MainCapabilities.Length;
            for (var i = 0; i < capabilitySize; i++)
            {
                var capabilityId = getRootCauseResponse.MainCapabilities[i];
                if (mainCapabilities != null && !mainCapabilities.Contains((ushort) capabilityId))
                {
                    mainCapabilities.Add((ushort)capabilityId);
                }
            }
        }

        /// <summary>
        /// Cancels connection progress
        /// </summary>
        private void CancelRequested()
        {
            // Called through the progress callback's cancel delegate only while the client connect
            // in Connect is running.
            this.xnpClient.CancelConnect();
        }

        /// <summary>
        /// Closes connection to instrument. Connection can be created again with <see cref="Connect(LinkInfo, ProgressCallback)"/>. Destroys current session, so that it can be created again.
        /// </summary>
        public void Disconnect()
        {
            // Uses the soft disconnect mode. Connect, and its own failure path, both lead here.
            Disconnect(DisconnectMode.Soft);
        }

        /// <summary>
        /// Each remove-then-add pair leaves exactly one subscription of its handler, so calling
        /// this on every Connect, or repeating the FiEvent pair, never stacks duplicate handlers.
        /// </summary>
        private void SubscribeToDeviceEvents()
        {
            this.xnpClient.SupervisorHandler.ServerEvent -= this.xnpClient_ServerEvent;
            this.xnpClient.SupervisorHandler.ServerEvent += this.xnpClient_ServerEvent;
            this.xnpClient.SupervisorHandler.FiEvent -= xnpClient_FiEvent;
            this.xnpClient.SupervisorHandler.FiEvent += xnpClient_FiEvent;


            this.xnpClient.SupervisorHandler.FiEvent -= xnpClient_FiEvent;
            this.xnpClient.SupervisorHandler.FiEvent += xnpClient_FiEvent;
        }

        /// <summary>
        /// Removing a handler that is not subscribed has no effect on a standard event, so this can
        /// run even if SubscribeToDeviceEvents never did.
        /// </summary>
        private void UnsubscribeToDeviceEvents()
        {
            this.xnpClient.SupervisorHandler.ServerEvent -= this.xnpClient_ServerEvent;
            this.xnpClient.SupervisorHandler.FiEvent -= xnpClient_FiEvent;
            this.xnpClient.SupervisorHandler.FiEvent -= xnpClient_FiEvent;
        }

        /// <summary>
        /// Handels device event thrown by sensor
        /// </summary>
        void xnpClient_FiEvent(object sender, Brimeto.Core.XnpProtocol.FiHeader headFi, Brimeto.Types.Devices.IEventData eventData)
        {
            // Only PowerChanged_Event is acted on; every other device event is ignored here. The
            // BatteryUpdated subscribers run on a thread-pool task, off the client's event thread.
            var data = eventData as Brimeto.Core.Battery.PowerChanged_Event;
            if (data != null)
            {
                Task.Run(() =>
                {
                    if (BatteryUpdated != null)
                    {
                        BatteryUpdated(this, new BatteryStatusUpdateEventArgs(data.Status));
                    }
                });
            }
        }

        /// <summary>
        /// Handles device question done by serveradapter
        /// </summary>
        /// <param name="sender">Sender of the event.</param>
        /// <param name="serverEvent">Information about the event.</param>
        private void xnpClient_ServerEvent(object sender, Brimeto.Core.Supervisor.Server_Event serverEvent)
        {
            // Only DeviceQuestion server events are forwarded, on a thread-pool task with the
            // original sender. Other reasons are dropped.
            if (serverEvent.Reason == Brimeto.Core.Supervisor.ServerEventReason.DeviceQuestion)
            {
                Task.Run(() => this.ServerEvent(sender, serverEvent));
            }
        }

        /// <summary>
        /// Registers the SDK instrument client with a serial number to the device manager
        /// to let it communicate with XNP.
        /// </summary>
        /// <param name="deviceId">Device id i.e. GNSS or INS.</param>
        /// <param name="deviceSerial">A serial number of the device.</param>
        /// <param name="deviceHandler">Handle to the device handler.</param>
        public void RegisterClient(byte deviceId, uint deviceSerial, out Brimeto.Xnp.Wrapper.IXnpDeviceHandler deviceHandler)
        {
            // Convenience overload that always passes false for useSecondaryClient.
            this.RegisterClient(deviceId, deviceSerial, out deviceHandler, false);
        }
        public void RegisterClient(byte deviceId, uint deviceSerial, out Brimeto.Xnp.Wrapper.IXnpDeviceHandler deviceHandler, bool useSecondaryClient)
        {
            // On success the client fills deviceHandler for later requests. On failure the
            // exception message names the serial and the device type.
            Brimeto.Xnp.Wrapper.IRequestInfo requestInfo = this.xnpClient.AddDevice(deviceId, deviceSerial, out deviceHandler);

            if (!requestInfo.IsOk)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, $"Failed to register instrument manager client {deviceSerial} of type {deviceId};", RootCauses);
            }
        }

        /// <summary>
        /// Removes the specified device from the data server's device-client association list.
        /// </summary>
        /// <param name="deviceType">Type of the device to remove.</param>
        /// <param name="serialNumber">Device serial number to remove.</param>
        public void RemoveDevice(byte deviceType, uint serialNumber)
        {
            // Throws the mapped exception, naming the serial, when the client reports failure.
            Brimeto.Xnp.Wrapper.IRequestInfo requestInfo = this.xnpClient.RemoveDevice(deviceType, serialNumber);

            if (!requestInfo.IsOk)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, $"Failed to unregister client {serialNumber};", RootCauses);
            }
        }

        /// <summary>
        /// Unregisters the client from the device manager.
        /// </summary>
        /// <param name="deviceHandler">Handler of the device trying to do the unregistration.</param>
        public void UnregisterClient(Brimeto.Xnp.Wrapper.IXnpDeviceHandler deviceHandler)
        {
            // Checked before any request, so a null handler never reaches the supervisor.
            if (deviceHandler == null)
            {
                throw new System.ArgumentNullException("deviceHandler", "Device handler must not be null.");
            }

            Brimeto.Xnp.Wrapper.IRequestInfo requestInfo = this.xnpClient.SupervisorHandler.UnregisterClientFromDevice(deviceHandler);

            if (!requestInfo.IsOk)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, $"Failed to unregister client {deviceHandler.Name};", RootCauses);
            }
        }
        /// <summary>
        /// Answers a pin/puk query raised during connect with the pin or puk of the link information.
        /// </summary>
        /// <param name="pinPukStatus"></param>
        /// <param name="triesRemaining"></param>
        private string PinPukQuery(Brimeto.Core.SupervisorManagement.PinPukStatus pinPukStatus, byte triesRemaining)
        {
            // The status and tries are recorded on every query, so ProcessAccessDenied reports the
            // last values the instrument sent.
            this.pinTriesRemaining = triesRemaining;
            this.pinPukStatus = pinPukStatus;
            var pin = this._linkInfo.Pin;
            var puk = this._linkInfo.Puk;
            // Each supplied value is offered at most once. A first PinLocked query with a PIN set
            // returns it and clears Pin to empty; a second PinLocked query then returns an empty
            // string. Any other status, or no value supplied, also returns an empty string.
            if (pinPukStatus == Brimeto.Core.SupervisorManagement.PinPukStatus.PinLocked && !string.IsNullOrEmpty(this._linkInfo.Pin))
            {
                this._linkInfo.Pin = string.Empty;
                return pin;
            }
            if (pinPukStatus == Brimeto.Core.SupervisorManagement.PinPukStatus.PukLocked && !string.IsNullOrEmpty(this._linkInfo.Puk))
            {
                this._linkInfo.Puk = string.Empty;
                return puk;
            }
            return string.Empty;
        }

        public void SetPin(string pin)
        {
            // The PIN is converted to the protocol string type. The typed SendRequest throws if
            // the instrument rejects the request or the link is down.
            var requestData = new Brimeto.Core.SupervisorManagement.SetPin_Request((Brimeto.Types.TStringA)pin);
            Brimeto.Core.SupervisorManagement.SetPin_Response responseData;
            this.SendRequest(requestData, this.xnpClient.SupervisorHandler, out responseData);
        }

        public Brimeto.Core.SupervisorManagement.PinPukStatus GetPinPukStatus()
        {
            var getPinPukStatusRequestData = new Brimeto.Core.SupervisorManagement.GetPinPukStatus_Request();
            Brimeto.Core.SupervisorManagement.GetPinPukStatus_Response getPinPukStatusResponseData;
            this.SendRequest(getPinPukStatusRequestData, this.xnpClient.SupervisorHandler, out getPinPukStatusResponseData);
            // A failed request throws inside SendRequest, so the status is read only from a
            // successful response.
            return getPinPukStatusResponseData.Status;
        }

        private void ResetState()
        {
            // State 3 - clean all services.
            this.xnpClient.SupervisorHandler.SetState(Brimeto.Core.Supervisor.StateId.Idle);
            this.xnpClient.SupervisorHandler.SetState(Brimeto.Core.Supervisor.StateId.Run);
        }

        private void EnablePowerInformation()
        {
            // A simulator gets power data by polling: the timer fires at once (due time 0) and
            // then every 10000 ms. No subscription is sent in that case.
            if (this.IsSimulator())
            {
                this._batteryTimer = new System.Threading.Timer(this.UpdateBatteryStatus, null, 0, 10000);
                return;
            }
            // The subscription fields here must match the ones DisablePowerInformation sends with
            // the Unsubscribe command.
            var subscribeRequest = new Brimeto.Core.Supervisor.Subscribe_Request(
                Brimeto.Core.Supervisor.SubscriptionCommand.Subscribe,
                (Brimeto.Types.TU8)(byte)9,
                (Brimeto.Types.TU8)0,
                (Brimeto.Types.TU16)(ushort)0,
                (Brimeto.Types.TU32)0);
            this.SendRequest(subscribeRequest, this.xnpClient.SupervisorHandler);
        }

        /// <summary>
        /// On-demand read. Unlike pushed power events, BatteryUpdated runs synchronously on the
        /// caller's thread here, and a failed request throws instead of raising SensorError.
        /// </summary>
        public void UpdatePower()
        {
            var requestData = new Brimeto.Core.Battery.BatteryStatus_Request();
            Brimeto.Core.Battery.BatteryStatus_Response responseData;
            this.SendRequest(requestData, this.xnpClient.SupervisorHandler, out responseData);
            if (BatteryUpdated != null)
            {
                BatteryUpdated(this, new BatteryStatusUpdateEventArgs(responseData.Status));
            }
        }

        private void DisablePowerInformation()
        {
            // For a simulator, only the polling timer is released. Setting it to null makes a
            // second call return early.
            if (IsSimulator())
            {
                if (_batteryTimer == null)
                {
                    return;
                }
                _batteryTimer.Dispose();
                _batteryTimer = null;
                return;
            }
            // No unsubscribe is sent once the client link is down.
            if (!xnpClient.IsConnected)
            {
                return;
            }
            var subscribeRequest = new Brimeto.Core.Supervisor.Subscribe_Request(
                Brimeto.Core.Supervisor.SubscriptionCommand.Unsubscribe,
                (Brimeto.Types.TU8)(byte)9,
                (Brimeto.Types.TU8)0,
                (Brimeto.Types.TU16)(ushort)0,
                (Brimeto.Types.TU32)0);
            this.SendRequest(subscribeRequest, this.xnpClient.SupervisorHandler);
        }

        /// <summary>
        /// Updates the status of the sensor battery
        /// </summary>
        private void UpdateBatteryStatus(object state)
        {
            // Timer callback on a thread-pool thread. It returns quietly while disconnected or
            // disconnecting, and again if a failure happens because the link dropped during the
            // request.
            if (!this.IsConnected)
            {
                return;
            }
            var batteryStatusRequest = new Brimeto.Core.Battery.BatteryStatus_Request();
            Brimeto.Core.Battery.BatteryStatus_Response batteryStatusResponse;
            var requestInfo = this.SendRequestWithInfo(batteryStatusRequest, this.xnpClient.SupervisorHandler, out batteryStatusResponse);
            if (!requestInfo.IsOk)
            {
                if (!this.IsConnected)
                {
                    return;
                }
                // A failure while still connected is reported through SensorError, and the timer
                // is disposed so polling stops after the first such error.
                if (this.SensorError != null)
                {
                    this.SensorError(this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, RootCauses));
                }
                _batteryTimer.Dispose();
                return;
            }
            if (this.BatteryUpdated != null)
            {
                this.BatteryUpdated(this, new BatteryStatusUpdateEventArgs(batteryStatusResponse.Status));
            }
        }

        /// <returns>
        /// true, if this instrument is a simulator, fals otherwise.
        /// </returns>
        internal bool IsSimulator()
        {
            // Reports a simulator when FunctionalCapabilities contains id 5031. It reads the array
            // directly, so it needs LoadCapabilitiesEx to have run.
            var capabilityVersion2s = this.FunctionalCapabilities;
            return capabilityVersion2s.Any(c => c.Id == (Brimeto.Types.TU16)(ushort)5031);
        }

        internal bool Supports(Brimeto.Core.CoreCommon.CapabilityId capability)
        {
            var capabilityVersion2s = this.ValidCapabilities;
            // A simulator supports everything. Otherwise the id must be in ValidCapabilities with
            // status Ok; a listed id whose Valid status is not Ok does not count.
            return this.IsSimulator() || capabilityVersion2s.Any(c => (ushort) c.Id == (ushort)capability && c.Valid == Brimeto.Core.CommonTypes.CapabilityStatus.Ok);
        }


        public Brimeto.Core.Supervisor.LinkTypes GetActiveRadio()
        {
            var getActiveRadioRequest = new Brimeto.Core.WirelessNetworking.GetActiveRadio_Request();

            Brimeto.Core.WirelessNetworking.GetActiveRadio_Response getActiveRadioResponse;
            this.SendRequest(getActiveRadioRequest, this.xnpClient.SupervisorHandler, out getActiveRadioResponse);

            // Returns WiFi if any active radio is WiFi. Every other case, including an empty radio
            // list, is reported as LinkTypes.Cirronet.
            if (getActiveRadioResponse.Radios.Any(t => t.Type == Brimeto.Core.Supervisor.LinkTypes.WiFi))
            {
                return Brimeto.Core.Supervisor.LinkTypes.WiFi;
            }
            return Brimeto.Core.Supervisor.LinkTypes.Cirronet;
        }

        public void SetActiveRadio(Brimeto.Core.Supervisor.LinkTypes linkTyp)
        {
            // Because GetActiveRadio only ever returns WiFi or Cirronet, asking for any other link
            // type always sends the request.
            if (this.GetActiveRadio() == linkTyp)
            {
                return;
            }
            var setActiveRadioRequestData = new Brimeto.Core.WirelessNetworking.SetActiveRadio_Request(
            (Brimeto.Types.TArray<Brimeto.Core.Supervisor.LinkTypeWrap>)new List<Brimeto.Core.Supervisor.LinkTypeWrap>(){ new Brimeto.Core.Supervisor.LinkTypeWrap(linkTyp) }.ToArray());
            // The radio change is requested first and then scheduled by EndConnection to take
            // effect when the current connection closes.
            SendRequest(setActiveRadioRequestData, this.xnpClient.SupervisorHandler);
            this.EndConnection();
        }

        public Brimeto.Core.WirelessNetworking.GetNetworkInfo_Response GetNetworkInfo()
        {
            Brimeto.Core.WirelessNetworking.GetNetworkInfo_Request networkInfoRequestData = new Brimeto.Core.WirelessNetworking.GetNetworkInfo_Request();

            Brimeto.Core.WirelessNetworking.GetNetworkInfo_Response networkInfoResponseData;

            this.SendRequest(networkInfoRequestData, this.xnpClient.SupervisorHandler, out networkInfoResponseData);
            return networkInfoResponseData;
        }

        public Brimeto.Core.WirelessNetworking.GetChannelRange_Response GetChannelRange()
        {
            Brimeto.Core.WirelessNetworking.GetChannelRange_Request networkInfoRequestData = new Brimeto.Core.WirelessNetworking.GetChannelRange_Request();

            Brimeto.Core.WirelessNetworking.GetChannelRange_Response channelRangeResponse;

            this.SendRequest(networkInfoRequestData, this.xnpClient.SupervisorHandler, out channelRangeResponse);
            return channelRangeResponse;
        }

        public void SetChannelRange(Int32 serverChannel, Brimeto.Core.WirelessNetworking.RadioFrequency frequency, IEnumerable<int> channels)
        {
            // Each channel is cast to ushort; in an unchecked context a value such as 70000 wraps
            // to 4464. The server channel is converted the same way.
            var setChannelRangeRequestData = new Brimeto.Core.WirelessNetworking.SetChannelRange_Request(
                frequency,
                // Convert channel list to array of TU16
                (Brimeto.Types.TArray<Brimeto.Types.TU16>)channels.Select(c => (Brimeto.Types.TU16)(ushort)c).ToArray(),
                (Brimeto.Types.TU16)(ushort)serverChannel);
            // As with the radio setting, the change takes effect only after the current connection
            // closes.
            this.SendRequest(setChannelRangeRequestData, this.xnpClient.SupervisorHandler);
            this.EndConnection();
        }

        public void SetCirronetConfiguration(Int32 lockoutKey, Int32 networkNumber)
        {
            // The network number is cast to sbyte, so in an unchecked context 200 becomes -56.
            Brimeto.Core.WirelessNetworking.SetCirronetNetworkConfiguration_Request setCirronetNetworkConfigurationRequest
                = new Brimeto.Core.WirelessNetworking.SetCirronetNetworkConfiguration_Request(
                    (Brimeto.Types.TS8)(sbyte)networkNumber,
                    (Brimeto.Types.TU8)lockoutKey);
            Brimeto.Core.WirelessNetworking.SetCirronetNetworkConfiguration_Response setCirronetNetworkConfigurationResponse;

            this.SendRequest(setCirronetNetworkConfigurationRequest, this.xnpClient.SupervisorHandler, out setCirronetNetworkConfigurationResponse);
            this.EndConnection();
        }

        private void EndConnection()
        {
            // Asks the instrument to apply pending wireless changes when the current connection
            // closes, so the reply still arrives on the link in use.
            var applyWirelessChangesRequestData = new Brimeto.Core.WirelessNetworking.ApplyWirelessChanges_Request(
                Brimeto.Core.WirelessNetworking.ApplyChangesTimeframe.CurrentConnectionClose);
            this.SendRequest(applyWirelessChangesRequestData, this.xnpClient.SupervisorHandler);
        }

        private void CommitChanges()
        {
            // Same apply request, but with the Immediate timeframe instead of waiting for the
            // connection to close.
            var applyWirelessChangesRequestData = new Brimeto.Core.WirelessNetworking.ApplyWirelessChanges_Request(
                Brimeto.Core.WirelessNetworking.ApplyChangesTimeframe.Immediate);
            this.SendRequest(applyWirelessChangesRequestData, this.xnpClient.SupervisorHandler);
        }

        /// <summary>
        /// Untyped form for callers that need only success or failure; the response is discarded.
        /// </summary>
        public void SendRequest(Brimeto.Types.Devices.IRequestData requestData, Brimeto.Xnp.Wrapper.IXnpDeviceHandler deviceHandler)
        {
            Brimeto.Types.Devices.IResponseData responseData;
            this.SendRequest(requestData, deviceHandler, out responseData);
        }

        /// <summary>
        /// On failure, a still-connected session throws the mapped exception, and a lost or
        /// disconnecting session throws NotConnectedException. The response is only guaranteed
        /// meaningful when no exception was thrown.
        /// </summary>
        public void SendRequest<TResponseData>(Brimeto.Types.Devices.IRequestData requestData, Brimeto.Xnp.Wrapper.IXnpDeviceHandler deviceHandler, out TResponseData responseData)
            where TResponseData : class, Brimeto.Types.Devices.IResponseData
        {
            Brimeto.Xnp.Wrapper.IRequestInfo requestInfo = this.SendRequestWithInfo(requestData, deviceHandler, out responseData);

            if (requestInfo.IsOk)
            {
                return;
            }

            if (this.IsConnected)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, RootCauses);
            }
            throw new NotConnectedException();
        }

        /// <summary>
        /// Returns the raw request info without throwing on failure, so callers decide how to map
        /// errors. Only a null handler throws here.
        /// </summary>
        public Brimeto.Xnp.Wrapper.IRequestInfo SendRequestWithInfo<TResponseData>(Brimeto.Types.Devices.IRequestData requestData, Brimeto.Xnp.Wrapper.IXnpDeviceHandler deviceHandler, out TResponseData responseData)
            where TResponseData : class, Brimeto.Types.Devices.IResponseData
        {
            if (deviceHandler == null)
            {
                throw new System.ArgumentNullException("Device handler.");
            }

            return deviceHandler.SendRequest(requestData, out responseData);
        }

        public void WaitForEvent<TEventData>(Brimeto.Xnp.Wrapper.IXnpDeviceHandler deviceHandler, out TEventData eventData)
        {
            // The wait is fixed at 20 seconds (20 * 1000 ms). The failure mapping matches
            // SendRequest: a mapped exception while connected, NotConnectedException otherwise.
            Brimeto.Xnp.Wrapper.IRequestInfo requestInfo = deviceHandler.WaitForFiEvent(20 * 1000, out eventData);

            if (requestInfo.IsOk)
            {
                return;
            }

            if (this.IsConnected)
            {
                throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, RootCauses);
            }
            throw new NotConnectedException();
        }

        /// <summary>
        /// Sends a request and blocks until a terminating event arrives or timeOutMs passes. Only
        /// EndCommand, PerformanceCount and ErrorEvent events end the wait; the caller then gets
        /// the event if it matches TEventData. A link-down seen at any point becomes
        /// NotConnectedException rather than a timeout.
        /// </summary>
        public void SendRequestAndWaitForEvent<TEventData>(Brimeto.Types.Devices.IRequestData requestData, Brimeto.Xnp.Wrapper.IXnpDeviceHandler deviceHandler, int timeOutMs, out TEventData eventData)
                where TEventData : class, Brimeto.Types.Devices.IEventData
        {
            if (deviceHandler == null)
            {
                throw new System.ArgumentNullException("deviceHandler");
            }

            this.EventResetEvent.Reset();
            Brimeto.Types.Devices.IEventData requestedEvent = null;
            bool hadLinkDown = false;
            // A later terminating event overwrites an earlier one, so the result is whatever event
            // was stored last before the checks below read it.
            Brimeto.Xnp.Wrapper.XnpFiEventHandler xnpFiEventHandler = (sender, headFi, act_eventData) =>
                {
                    if (act_eventData is Brimeto.Core.SupervisorDiagnostic.EndCommand_Event ||
                        act_eventData is Brimeto.Core.Supervisor.PerformanceCount_Event || act_eventData is Brimeto.Xnp.Wrapper.ErrorEvent)
                    {
                        requestedEvent = act_eventData;
                        EventResetEvent.Set();
                    }
                };

            Brimeto.Xnp.Wrapper.XnpConnectionEventHandler connectionEventHandler = (sender, info) =>
            {
                if (info.ConnectionState == XnpConnectionState.LinkDown)
                {
                    hadLinkDown = true;
                }
            };
            // Both handlers are attached before the request goes out, so an event arriving right
            // after the response is not missed. The finally block always detaches them.
            deviceHandler.FiEvent += xnpFiEventHandler;
            this.xnpClient.ConnectionEvent += connectionEventHandler;
            try
            {
                Brimeto.Types.Devices.IResponseData responseData;
                var requestInfo = SendRequestWithInfo(requestData, deviceHandler, out responseData);
                if (!requestInfo.IsOk)
                {
                    throw this._instrument.MapToException(requestInfo.Status, requestInfo.ErrorInfo, RootCauses);
                }

                // On timeout, a link-down seen during the wait has priority. Otherwise a session
                // that is still connected gives OperationTimeoutException naming TEventData, and a
                // lost one gives NotConnectedException.
                if (!EventResetEvent.WaitOne(timeOutMs))
                {
                    if (hadLinkDown)
                    {
                        throw new NotConnectedException("Linkdown occured within command.");
                    }
                    if (this.IsConnected)
                    {
                        throw new OperationTimeoutException(string.Format("Timeout while waiting for {0}.", typeof(TEventData)));
                    }
                    throw new NotConnectedException();
                }
            }
            finally
            {
                deviceHandler.FiEvent -= xnpFiEventHandler;
                this.xnpClient.ConnectionEvent -= connectionEventHandler;
            }

            if (requestedEvent == null && hadLinkDown)
            {
                throw new NotConnectedException("Linkdown occured within command.");
            }
            // A stored event of the requested type is returned. An ErrorEvent is mapped using the
            // status from its FI header, and any other terminating event, such as EndCommand when
            // PerformanceCount was requested, throws BrasatecException with the event's text.
            if (requestedEvent is TEventData)
            {
                eventData = (TEventData)requestedEvent;
                return;
            }
            if (requestedEvent is Brimeto.Xnp.Wrapper.ErrorEvent)
            {
                var errorEvent = requestedEvent as Brimeto.Xnp.Wrapper.ErrorEvent;
                throw this._instrument.MapToException(errorEvent.EventFiHeader.RequestStatus, errorEvent.ErrorInfo, RootCauses);
            }
            throw new BrasatecException("Unexpected Event: " + requestedEvent, 0);
        }

        #region IDisposable Implementation
        /// <summary>
        /// Disconnects if still connected and releases the xnp client.
        /// </summary>
        public void Dispose()
        {
            // The client itself is disconnected, rather than through Disconnect, and only when
            // IsConnected is true. The client is disposed in every case.
            if (this.IsConnected)
            {
                xnpClient.Disconnect();
            }
            this.xnpClient.Dispose();
        }
        #endregion
    }
}
