using System;
using System.Collections.Generic;
using System.Reflection;
using Brimeto.Brasatec.DriverCommon.Interfaces;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Core.XnpProtocol;
using Brimeto.Xnp.Common.Models;
using System.Net;
using Brimeto.Xnp.XnpClient.Interop;

namespace Brimeto.Xnp.Wrapper
{
    #region XnpClient Extended interface

    /// <summary>
    /// Interface for debugging and tracing etc.
    /// </summary>
    internal interface IXnpClientDebug
    {
        /// <summary>
        /// Gets the link handle.
        /// </summary>
        /// <value>The XNP handle for the client link.</value>
        uint LinkHandle { get; }
        /// <summary>
        /// Debug settings: request timeout override, raw traffic callbacks, trace file paths and a
        /// ping time override.
        /// </summary>
        bool UseInfiniteTimeoutOnRequest { get; set; }
        IRequestInfo SendDeviceEvent(IEventData eventData, int handle, uint toAddress);
        void SetRawCallbacks(XnpClientApi.XnpRawReceiveCallback rawReceiveCallback, XnpClientApi.XnpRawSendCallback rawSendCallback);
        string ClientTrafficTraceFile { get; set; }
        bool AppendClientTrafficTrace { get; set; }
        string ClientTraceFile { get; set; }
        bool AppendClientTrace { get; set; }

        uint PingTime { get; set; }
        bool UsePingOverride { get; set; }
    }

    #endregion

    /// <summary>
    /// The callback sets continueWaiting to tell the caller whether to keep waiting for more
    /// events; eventCount is the number of events received so far.
    /// </summary>
    internal delegate void EventReceivedCallback(int eventCount, IEventData eventData, out bool continueWaiting);
    /// <summary>
    /// Returns whether an incoming event matches, based on its FI header and data.
    /// </summary>
    internal delegate bool EventValidationDelegate(object sender, FiHeader headFi, IEventData eventData);

    internal interface IXnpClientInternal
    {
        /// <summary>
        /// The response comes back through the out parameter; the returned info holds the request
        /// status.
        /// </summary>
        IRequestInfo SendRequest(IRequestData requestData, int handle, uint deviceAddress, out IResponseData responseData);

        IRequestInfo SendEvent(IEventData eventData, int handle, uint deviceAddress);
        /// <summary>
        /// A connection to a device address is set up before traffic is sent to it and removed
        /// afterwards.
        /// </summary>
        IRequestInfo SetupConnectionToDevice(uint deviceAddress);
        IRequestInfo RemoveConnectionToDevice(uint deviceAddress);

        event XnpDeviceEventHandler DeviceEvent;
    }

    internal interface IXnpClientTest
    {
        /// <summary>
        /// Lower-level connect steps exposed for tests: the link, the XNP connection and the
        /// registration.
        /// </summary>
        void ConnectLink(XnpLinkInfo connectionInfo);
        void DisconnectLink();

        void SetupXnpConnection(uint deviceAddress);
        /// <summary>
        /// The overload with a flags argument takes RegClientFlags values as a raw uint.
        /// </summary>
        IRequestInfo RegisterClientToSupervisor(out RegisterClientToSupervisor2_Response response);
        IRequestInfo RegisterClientToSupervisor(uint flags, out RegisterClientToSupervisor2_Response response);
        IRequestInfo ConnectTestConnection(XnpLinkInfo linkInfo, InstrumentAccessLevel accessLevel, AccessLevelCallback accessLevelCallback, PinPukCallback pinPukCallback);
    }

    /// <summary>
    /// Request Info, not the response data
    /// </summary>
    internal interface IRequestInfo
    {
        /// <summary>
        /// IsOk describes the transport status only; response data is returned separately.
        /// </summary>
        bool IsOk { get; }
        RequestStatus Status { get; }
        GenericError ErrorInfo { get; }

        /// <summary>
        /// Gets the handle. This property returns the command handle and not the XNP Client handle.
        /// </summary>
        /// <value>The handle.</value>
        byte CommandHandle { get; }
    }

    /// <summary>
    /// Xnp client interface to be used by the users
    /// </summary>
    internal interface IXnpClientUser : IXnpClientBase
    {

        // --- Instrument and Device handling ---
        IXnpDeviceHandler GetDeviceHandler(byte deviceType, uint serialNumber);
        /// <summary>
        /// Every AddDevice overload uses the internal XNP address of the containing server.
        /// </summary>
        IRequestInfo AddDevice(byte deviceType);                                                            // By default the internal xnp address of containing server is used
        IRequestInfo AddDevice(byte deviceType, uint serialNumber);                                         // By default the internal xnp address of containing server is used
        IRequestInfo AddDevice(byte deviceType, out IXnpDeviceHandler deviceHandler);                       // By default the internal xnp address of containing server is used
        IRequestInfo AddDevice(byte deviceType, uint serialNumber, out IXnpDeviceHandler deviceHandler);    // By default the internal xnp address of containing server is used
        /// <summary>
        /// The instrument removes all device handlers on disconnect, so calling RemoveDevice is
        /// optional at that point.
        /// </summary>
        IRequestInfo RemoveDevice(byte deviceType);                                                         // By default instrument removes all device handlers on disconnect 
        IRequestInfo RemoveDevice(byte deviceType, uint serialNumber);                                      // By default instrument removes all device handlers on disconnect

        // --- Subscriptions ---
        IRequestInfo AddSubscriptions(SubscriptionFlag subscriptions);
        /// <summary>
        /// Both subscription methods take SubscriptionFlag bits, which can be combined.
        /// </summary>
        IRequestInfo RemoveSubscriptions(SubscriptionFlag subscriptions);
    }

    /// <summary>
    /// Xnp client interface to be used by the base implementations
    /// </summary>
    internal interface IXnpClientBase : IDisposable
    {
        /// <summary>
        /// Gets the Name of the instrument
        /// </summary>
        string Name { get; }

        /// <summary>
        /// Gets the internal XNP address of the instrument
        /// </summary>
        ushort Address { get; }

        /// <summary>
        /// Gets a value indicating whether connected.
        /// </summary>
        /// <value><c>true</c> if connected; otherwise, <c>false</c>.</value>
        bool IsConnected { get; }

        /// <summary>
        /// Gets the state of the link connection.
        /// </summary>
        XnpConnectionState ConnectionState { get; }

        /// <summary>
        /// Gets the supervisor device handler.
        /// </summary>
        /// <value>The supervisor device handler.</value>
        IXnpSupervisorDeviceHandler SupervisorHandler { get; }

        // --- Connect / Disconnect ---
        [Obsolete("Method is deprecated, please use connect methods with PinPukCallback instead.")]
        IRequestInfo Connect(XnpLinkInfo linkInfo);
        /// <summary>
        /// The preferred overloads take a PinPukCallback; the overload without one is obsolete.
        /// </summary>
        IRequestInfo Connect(XnpLinkInfo linkInfo, PinPukCallback pinPukCallback);
        IRequestInfo Connect(XnpLinkInfo linkInfo, AccessLevelCallback accessLevelCallback, PinPukCallback pinPukCallback);
        IRequestInfo CancelConnect();
        IRequestInfo Disconnect();

        /// <summary>
        /// Returns false when no protocol with this version tag and number could be loaded.
        /// </summary>
        bool LoadProtocol(string versionTag, int versionNumber);

        event XnpConnectionEventHandler ConnectionEvent;
    }

    /// <summary>
    /// Receives the seed issued for the requested access level and returns the key, so no fixed key
    /// has to be passed in.
    /// </summary>
    internal delegate uint AccessLevelCallback(InstrumentAccessLevel accessLevel, uint seed);

    internal interface IXnpClient : IXnpClientBase
    {
        /// <summary>
        /// Gets the session id.
        /// </summary>
        /// <value>The session id.</value>
        uint SessionId { get; }

        /// <summary>
        /// Connects to a XNP link
        /// </summary>
        /// <param name="localEndpoint">Where the client should listen to for incoming packets on this interface.
        /// If port number 0, the first free port will be assigned by the OS.</param>
        /// <param name="remoteEndpoint">Where the client should connect towards on this interface.
        /// If internal devices discovery is used in supervisor, the port number needs to point towards TCP control port,
        /// otherwise port number need to point towards XNP tunnel port. </param>
        /// <returns>Request info.</returns>
        [Obsolete("Create a XnpTcpLinkInfo object and pass to Connect(XnpLinkInfo linkInfo)")]
        IRequestInfo Connect(IPEndPoint localEndpoint, IPEndPoint remoteEndpoint);

        [Obsolete("Method is deprecated, please use connect methods with PinPukCallback instead.")]
        IRequestInfo Connect(XnpLinkInfo linkInfo, InstrumentAccessLevel accessLevel, uint key);
        [Obsolete("Method is deprecated, please use connect methods with AccessLevelCallback instead.")]
        IRequestInfo Connect(XnpLinkInfo linkInfo, InstrumentAccessLevel accessLevel, uint key, PinPukCallback pinPukCallback);
        /// <summary>
        /// The callback overloads replace the obsolete ones that take a fixed uint key.
        /// </summary>
        IRequestInfo Connect(XnpLinkInfo linkInfo, InstrumentAccessLevel accessLevel, AccessLevelCallback accessLevelCallback, PinPukCallback pinPukCallback);

        [Obsolete("Method is deprecated, please use connect methods with PinPukCallback instead.")]
        IRequestInfo Connect(XnpLinkInfo linkInfo, InstrumentAccessLevel accessLevel, uint key, StateId wantedState);
        [Obsolete("Method is deprecated, please use connect methods with AccessLevelCallback instead.")]
        IRequestInfo Connect(XnpLinkInfo linkInfo, InstrumentAccessLevel accessLevel, uint key, StateId wantedState, PinPukCallback pinPukCallback);
        IRequestInfo Connect(XnpLinkInfo linkInfo, InstrumentAccessLevel accessLevel, AccessLevelCallback accessLevelCallback, StateId wantedState, PinPukCallback pinPukCallback);

        /// <summary>
        /// Sessions can be created, resumed, joined or abandoned; the overloads with a timeout also
        /// set sessionTimeout.
        /// </summary>
        IRequestInfo CreateSession(string sessionDescription);
        IRequestInfo CreateSession(string sessionDescription, uint sessionTimeout);
        IRequestInfo ResumeSession();
        IRequestInfo JoinSession(uint sessionId);
        IRequestInfo JoinSession(uint sessionId, uint sessionTimeout);
        IRequestInfo AbandonSession(uint sessionId);
    }

    internal interface IXnpClientProtocolHandler
    {
        /// <summary>
        /// Extra paths and search patterns that are scanned for protocol assemblies.
        /// </summary>
        List<string> AdditionalAssemblyPaths { get; }
        List<string> AdditionalAssemblySearchPatterns { get; }
        List<Assembly> LoadedAssemblies { get; }

        /// <summary>
        /// Scans the configured paths again and loads every protocol assembly it finds.
        /// </summary>
        void ReloadAssemblies();
        List<Assembly> FindProtocolAssemblies(List<string> paths, string searchPattern);
        void LoadAssembly(Assembly assembly);
    }
}
