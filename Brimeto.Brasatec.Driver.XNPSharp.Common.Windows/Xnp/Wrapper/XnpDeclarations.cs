using System;
using System.Collections.Generic;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Core.SupervisorManagement;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types.Devices;

// The handler interfaces and the event delegates of the XNP client, as DeviceHandlerBase,
// SupervisorHandler, XnpClientHandlerBase and the XNPCommon connection implement and use them.
namespace Brimeto.Xnp.Wrapper
{
    internal delegate void XnpConnectionEventHandler(object sender, XnpConnectionInfo info);
    internal delegate void XnpDeviceEventHandler(uint deviceAddress, FiHeader headFi, DeviceFuncBase funcData);
    internal delegate void XnpFiEventHandler(object sender, FiHeader headFi, IEventData eventData);
    internal delegate void XnpTrafficCallback(int length, byte[] data);
    internal delegate void XnpServerEventHandler(object sender, Server_Event serverEvent);
    internal delegate void XnpNetworkEventHandler(object sender, Network_Event networkEvent);
    internal delegate void XnpStateChangeEventHandler(object sender, StateChange_Event stateChangeEvent);
    internal delegate void XnpSessionEventHandler(object sender, Session_Event sessionEvent);
    internal delegate void XnpDeviceStateChangeEventHandler(object sender, DeviceStateChange_Event deviceStateChangeEvent);
    /// <summary>Asks the user for the PIN or PUK; null or empty skips the unlock.</summary>
    internal delegate string PinPukCallback(PinPukStatus status, byte triesRemaining);

    /// <summary>The state of the client's link to the instrument.</summary>
    internal enum XnpConnectionState
    {
        NotDefined = 0,
        Disconnected,
        Connected,
        LinkDown,
    }

    /// <summary>One device (actor) on the link that requests and events are sent to.</summary>
    internal interface IXnpDeviceHandler
    {
        string Name { get; }
        byte ActorType { get; }
        ushort Address { get; }
        uint SerialNumber { get; }

        IRequestInfo SendRequest<TResponse>(IRequestData requestData, out TResponse responseData) where TResponse : class, IResponseData;
        IRequestInfo SendRequest<TResponse>(byte handleId, IRequestData requestData, out TResponse responseData) where TResponse : class, IResponseData;
        IRequestInfo SendEvent(IEventData eventData);
        IRequestInfo SendEvent(byte handleId, IEventData eventData);
        IRequestInfo WaitForEvent(byte handleId, int timeout, out IEventData eventData);
        IRequestInfo WaitForEvent(byte handleId, int count, int timeout, out IEventData eventData);
        byte GetNextHandleId();
        TEvent WaitForFiEvent<TEvent>(int timeout);
        IRequestInfo WaitForFiEvent<TEvent>(int timeout, out TEvent eventData);
        IRequestInfo WaitForFiEventNoData<TEvent>(int timeout);
        IRequestInfo SendRequestAndWaitForFiEvent<TResponse, TEvent>(IRequestData requestData, byte commandHandle, int numEventsToReceive, int timeoutMs, EventValidationDelegate validateEvent, out TResponse responseData, out List<TEvent> receivedEvents) where TResponse : class, IResponseData where TEvent : DeviceEvent;
        IRequestInfo SendRequestAndWaitForFiEvent<TResponse, TEvent>(IRequestData requestData, int numEventsToReceive, int timeoutMs, out TResponse responseData, out List<TEvent> receivedEvents) where TResponse : class, IResponseData where TEvent : DeviceEvent;
        IRequestInfo SendRequestAndWaitForFiEvent<TResponse, TEvent>(IRequestData requestData, int timeoutMs, out TResponse responseData, out TEvent receivedEvent) where TResponse : class, IResponseData where TEvent : DeviceEvent;

        event XnpFiEventHandler FiEvent;
    }

    /// <summary>The instrument's supervisor: device registration, states, access levels.</summary>
    internal interface IXnpSupervisorDeviceHandler : IXnpDeviceHandler
    {
        IRequestInfo GetDeviceInfo(out GetDeviceInfo_Response responseData);
        IRequestInfo GetClientInfo(out GetClientInfo_Response responseData);
        IRequestInfo RegisterClientToDevice(byte deviceActorType, ushort deviceAddress, uint deviceSerialNumber, out IXnpDeviceHandler deviceHandler);
        IRequestInfo RegisterClientToDevice<THandler>(byte deviceActorType, ushort deviceAddress, uint deviceSerialNumber, out THandler deviceHandler) where THandler : DeviceHandlerBase, new();
        IRequestInfo UnregisterClientFromDevice(IXnpDeviceHandler deviceHandler);
        IRequestInfo SetState(StateId targetState);
        IRequestInfo SetState(StateId wantedState, int millisecondsTimeout);
        IRequestInfo GetState(out StateId stateId);
        IRequestInfo GetUnlockAccessCode(InstrumentAccessLevel accessLevel, out uint code);
        IRequestInfo UnlockAccessLevel(InstrumentAccessLevel accessLevel, uint key);
        IRequestInfo TryTerminateSession(uint sessionId);
        IRequestInfo GetSessionInfo(out SessionInfo sessionInfo);
        IRequestInfo UnlockPinPuk(PinPukCallback pinPukCallback);

        event XnpNetworkEventHandler NetworkEvent;
        event XnpServerEventHandler ServerEvent;
        event XnpStateChangeEventHandler StateChangeEvent;
        event XnpSessionEventHandler SessionEvent;
        event XnpDeviceStateChangeEventHandler DeviceStateChangeEvent;
    }

    /// <summary>Hands every request and response buffer to a callback.</summary>
    internal interface IXnpTraffic
    {
        void SetTrafficCallback(XnpTrafficCallback cb);
    }
}

namespace Brimeto.Xnp.XnpClient.Interop
{
    /// <summary>The result codes of the native XnpClient library.</summary>
    internal enum XnpClientResult
    {
        Ok = 0,
        Error = 1,
        NotConnected = 2,
        InvalidPointer = 3,
        InvalidLink = 4,
        InvalidParameter = 5,
        Exception = 6,
        WrongAddress = 7,
        AllocationError = 8,
        Timeout = 9,
    }

    /// <summary>How the serial radio detects a carrier (passed to the native library).</summary>
    internal enum XnpClientCirronetCarrierDetectMethod
    {
        None = 0,
        Hardware = 1,
        Software = 2,
    }

    internal partial class XnpClientApi
    {
        /// <summary>
        /// Reads the server's protocol tag and version; an empty tag and 0 when the call fails.
        /// </summary>
        public static int CallXnpGetServerProtocolInfo(uint linkHandle, out string protocolTag, out ushort protocolVersion)
        {
            int size = 256;
            System.Text.StringBuilder tag = new System.Text.StringBuilder(size);
            int result = XnpGetServerProtocolInfo(linkHandle, tag, ref size, out protocolVersion);
            protocolTag = result == (int)XnpClientResult.Ok ? tag.ToString() : string.Empty;
            if (result != (int)XnpClientResult.Ok)
                protocolVersion = 0;
            return result;
        }
    }
}
