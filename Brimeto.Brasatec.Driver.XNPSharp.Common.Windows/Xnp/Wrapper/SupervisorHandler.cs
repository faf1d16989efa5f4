/*
 * Sends supervisor-level XNP requests (device and client info, state changes, access unlocking,
 * sessions, PIN/PUK) and turns supervisor events coming from the transport into C# events. Every
 * request goes out through the base handler, which is built with the fixed supervisor interface id
 * and address declared here. SetState joins the two sides. It subscribes its own handler to
 * StateChangeEvent, resets a per-instance wait handle and sends the request. It then blocks until
 * OnHandleDeviceEvent routes a StateChange event through OnStateChangeEvent to
 * HandleStateChangeEvent, which signals the handle. Finally it reads the state again to confirm
 * the change.
 */
using System.Diagnostics;
using System.Threading;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Core.SupervisorManagement;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Xnp.Wrapper
{
    /// <summary>
    /// This class implements the basic handler for all supervisor request commands
    /// </summary>
    internal partial class SupervisorHandler : DeviceHandlerBase, IXnpSupervisorDeviceHandler
    {
        /// <summary>
        /// The default timeout in ms for a set state action
        /// </summary>
        public const int WaitForStateChangeTimeoutMs = 150000;

        /// <summary>
        /// Passed to the base constructor together with devAddr; OnHandleDeviceEvent also compares
        /// an incoming header's interface id against this value to decide whether the event is a
        /// supervisor event.
        /// </summary>
        private const byte interfaceId = 0xFF;
        private const ushort devAddr = 0xFFFF;
        private const string name = "Supervisor";
        /// <summary>
        /// Starts unsignaled. HandleStateChangeEvent sets it and SetState resets it before each
        /// request, so it carries one signal per SetState call; being manual-reset, a signal that
        /// arrives before WaitOne starts is kept rather than lost.
        /// </summary>
        private readonly ManualResetEvent stateChangedEvent = new ManualResetEvent(false);

        internal SupervisorHandler(IXnpClientInternal xnpClient)
            : base(xnpClient, interfaceId, devAddr, 0, name)
        {
        }

        public virtual IRequestInfo GetDeviceInfo(out GetDeviceInfo_Response responseData)
        {
            var request = new GetDeviceInfo_Request(0, 0, 0);
            return SendRequest(request, out responseData);
        }

        public virtual IRequestInfo GetClientInfo(out GetClientInfo_Response responseData)
        {
            var request = new GetClientInfo_Request(0);
            return SendRequest(request, out responseData);
        }

        /// <summary>
        /// Forwards to the overload that returns a GenericDeviceHandler and hands that handler out
        /// through the interface type; the returned status is passed on unchanged.
        /// </summary>
        public virtual IRequestInfo RegisterClientToDevice(byte deviceActorType, ushort deviceAddress, uint deviceSerialNumber, out IXnpDeviceHandler deviceHandler)
        {
            GenericDeviceHandler handler;
            var result = RegisterClientToDevice(deviceActorType, deviceAddress, deviceSerialNumber, out handler);
            deviceHandler = handler;
            return result;
        }

        /// <summary>
        /// Uses the default budget of 150000 ms, that is 150 seconds, for the whole sequence of
        /// reading the state, sending the request, waiting for the event and reading the state
        /// again.
        /// </summary>
        public virtual IRequestInfo SetState(StateId targetState)
        {
            return SetState(targetState, WaitForStateChangeTimeoutMs);
        }

        /// <summary>
        /// millisecondsTimeout bounds the total time measured by timeWatch. A positive value
        /// produces a Failed result once the budget runs out. Zero means waiting for the state
        /// change event without limit. A negative value also waits without limit, because every
        /// timeout check also requires millisecondsTimeout &gt; 0.
        /// </summary>
        public virtual IRequestInfo SetState(StateId wantedState, int millisecondsTimeout)
        {
            var timeWatch = new Stopwatch();
            timeWatch.Start();

            // The stopwatch has only just started, so almost the whole budget remains here; with
            // 150000 ms the remaining value is about 150000, and this branch fails only for a
            // budget that is already used up.
            int stateChangeTimeout = millisecondsTimeout - (int)timeWatch.ElapsedMilliseconds;
            if (stateChangeTimeout <= 0 && millisecondsTimeout > 0)
            {
                // Timeout
                return new RequestInfo(RequestStatus.Failed, new GenericError(0, string.Format("Failed to set state (wanted state = {0}), command timed out after {1} ms", wantedState, millisecondsTimeout)));
            }

            StateId currentState;
            // Reads the current state using the remaining budget; if that read fails, its status
            // is returned as is and no SetState request is sent.
            var requestStatus = GetState(out currentState, stateChangeTimeout);
            if (!requestStatus.IsOk)
            {
                return requestStatus;
            }

            // Already in the wanted state: no request is sent and no event subscription is made.
            if (wantedState == currentState)
            {
                return requestStatus;
            }

            // Make sure we are subscribed only once to StateChange events
            StateChangeEvent -= HandleStateChangeEvent;
            // Removing the handler before adding it keeps exactly one subscription, even when an
            // earlier call returned on a timeout or an early exit and left its handler attached.
            StateChangeEvent += HandleStateChangeEvent;
            // Reset before sending, so only an event raised after this point can release the wait
            // below.
            stateChangedEvent.Reset();
            var request = new SetState_Request(wantedState, default(StateId));

            var swOutter = new Stopwatch();
            swOutter.Start();
            requestStatus = SendRequest(GetNextHandleId(), request, out SetState_Response responseData);
            swOutter.Stop();

            // For Boot, Off and PowerSave the call returns as soon as the request is acknowledged,
            // without waiting for an event or checking the state again; the handler stays
            // subscribed until a later SetState removes it.
            if (!requestStatus.IsOk
                || wantedState == StateId.Boot
                || wantedState == StateId.Off
                || wantedState == StateId.PowerSave)
            {
                return requestStatus;
            }

            var sw = new Stopwatch();
            sw.Start();

            // Only the time still left is waited for. Example: a 5000 ms budget with 1200 ms
            // already spent gives a wait of at most 3800 ms. A negative budget maps to
            // Timeout.Infinite.
            if (millisecondsTimeout != 0)
            {
                stateChangeTimeout = millisecondsTimeout - (int)timeWatch.ElapsedMilliseconds;
                if (stateChangeTimeout <= 0 && millisecondsTimeout > 0)
                {
                    // Timeout
                    return new RequestInfo(RequestStatus.Failed, new GenericError(0, string.Format("Failed to set state (wanted state = {0}, current state = {1}), command timed out after {2} ms", wantedState, currentState, millisecondsTimeout)));
                }

                // Wait only for max the remaining timeout
                if (!stateChangedEvent.WaitOne(millisecondsTimeout > 0 ? stateChangeTimeout : Timeout.Infinite))
                {
                    // Timeout
                    return new RequestInfo(RequestStatus.Failed, new GenericError(0, string.Format("Failed to set state (wanted state = {0}, current state = {1}), state change event not received", wantedState, currentState)));
                }
            }
            else
            {
                // Wait until we actually get the state changed event
                if (!stateChangedEvent.WaitOne())
                {
                    return new RequestInfo(RequestStatus.Failed, new GenericError(0, string.Format("Failed to set state (wanted state = {0}, current state = {1}), state change event not received", wantedState, currentState)));
                }
            }

            // We are no longer interested in state change events
            StateChangeEvent -= HandleStateChangeEvent;
            // Unsubscribes only after the event has been received; the timeout returns above leave
            // the handler attached.
            sw.Stop();

            requestStatus = GetDeviceInfo(out GetDeviceInfo_Response deviceInfo);

            // Use the remaining timeout for get state
            stateChangeTimeout = millisecondsTimeout - (int)timeWatch.ElapsedMilliseconds;
            // The final state read gets whatever budget is left after the request and the wait; if
            // nothing is left, the call fails with a timeout even though the event was received.
            if (stateChangeTimeout <= 0 && millisecondsTimeout > 0)
            {
                // Timeout
                return new RequestInfo(RequestStatus.Failed, new GenericError(0, string.Format("Failed to set state (wanted state = {0}, current state = {1}), command timed out after {2} ms", wantedState, currentState, millisecondsTimeout)));
            }

            // Confirms the transition by asking the device again. When the device reports Run,
            // CheckMainOperationalSummary is also called, but its outcome does not change the
            // status returned here.
            requestStatus = GetState(out currentState, stateChangeTimeout);
            if (requestStatus.IsOk && currentState == StateId.Run)
            {
                // Check for Main Operational failures
                CheckMainOperationalSummary(out string errors);
            }

            if (!requestStatus.IsOk)
            {
                return requestStatus;
            }

            if (wantedState == StateId.Boot && currentState != StateId.Configure)
            {
                return new RequestInfo(RequestStatus.Failed, new GenericError(0, string.Format("Failed to set state Boot where the current state shuld be Configure, wanted state = {0}, current state = {1}", wantedState, currentState)));
            }

            // The event arrived but the device reports another state; the error names both the
            // wanted and the current state.
            if (wantedState != currentState)
            {
                if (wantedState == StateId.Boot)
                {
                    return requestStatus;
                }

                return new RequestInfo(RequestStatus.Failed, new GenericError(0, string.Format("Failed to set state, wanted state = {0}, current state = {1}", wantedState, currentState)));
            }

            return requestStatus;
        }

        public virtual IRequestInfo GetState(out StateId stateId)
        {
            return GetState(out stateId, WaitForStateChangeTimeoutMs);
        }

        /// <summary>
        /// code stays 0 unless the request succeeds, so callers should check the returned status
        /// before using it.
        /// </summary>
        public IRequestInfo GetUnlockAccessCode(InstrumentAccessLevel accessLevel, out uint code)
        {
            code = 0;
            var request = new GetUnlockAccessCode_Request(accessLevel);
            IRequestInfo status = SendRequest(GetNextHandleId(), request, out GetUnlockAccessCode_Response responseData);
            if (status.IsOk)
            {
                code = (uint)responseData.Code;
            }

            return status;
        }

        public virtual IRequestInfo UnlockAccessLevel(InstrumentAccessLevel accessLevel, uint key)
        {
            var request = new UnlockAccessLevel_Request(accessLevel, key);
            return SendRequest(GetNextHandleId(), request, out UnlockAccessLevel_Response _);
        }

        public virtual IRequestInfo TryTerminateSession(uint sessionId)
        {
            var request = new TryTerminateSession_Request(sessionId);
            return SendRequest(request, out TryTerminateSession_Response _);
        }

        /// <summary>
        /// sessionInfo is null whenever the request does not succeed.
        /// </summary>
        public virtual IRequestInfo GetSessionInfo(out SessionInfo sessionInfo)
        {
            var request = new GetSessionInfo_Request();
            var status = SendRequest(request, out GetSessionInfo_Response responseData);
            sessionInfo = status.IsOk ? responseData.Session : null;
            return status;
        }

        /// <summary>
        /// Loops until no retry is requested. Each pass reads the PIN/PUK status first, so the
        /// callback always sees the current status and tries-remaining count. This loop has no
        /// retry limit of its own; it ends when the callback returns null or empty (Aborted, error
        /// 28), when a PIN attempt fails at the request level, or when an attempt succeeds.
        /// </summary>
        public IRequestInfo UnlockPinPuk(PinPukCallback pinPukCallback)
        {
            bool retry;
            IRequestInfo result = null;
            do
            {
                retry = false;

                // Get the status
                var statusRequest = new GetPinPukStatus_Request();
                result = SendRequest(statusRequest, out GetPinPukStatus_Response statusResponse);
                if (result.IsOk)
                {
                    var status = statusResponse.Status;
                    // The remaining-tries count is narrowed to a byte before being passed to the
                    // callback.
                    var triesRemaining = (byte)statusResponse.TriesRemaining;
                    switch (status)
                    {
                        case PinPukStatus.PinLocked:
                            if (pinPukCallback != null)
                            {
                                var pinCode = pinPukCallback(status, triesRemaining);
                                if (!string.IsNullOrEmpty(pinCode))
                                {
                                    var tryUnlockPin = new TryUnlockWithPin_Request(pinCode);
                                    result = SendRequest(tryUnlockPin, out TryUnlockWithPin_Response tryUnlockPinResponseData);
                                    // Retries only when the request itself succeeded but the
                                    // device reports the PIN as wrong; a failed request is
                                    // returned without retrying.
                                    if (result.IsOk && !(bool)tryUnlockPinResponseData.UnlockSuccessful)
                                    {
                                        retry = true;
                                    }
                                }
                                else
                                {
                                    result = new RequestInfo(RequestStatus.Aborted, new GenericError(28, "No PIN code returned from callback, skipping unlock"));
                                }
                            }
                            else
                            {
                                result = new RequestInfo(RequestStatus.Aborted, new GenericError(28, "Could not get PIN code, callback is null"));
                            }

                            break;

                        case PinPukStatus.PukLocked:
                            if (pinPukCallback != null)
                            {
                                var pukCode = pinPukCallback(status, triesRemaining);
                                if (!string.IsNullOrEmpty(pukCode))
                                {
                                    var unlockPuk = new UnlockWithPuk_Request(pukCode);
                                    result = SendRequest(unlockPuk, out UnlockWithPuk_Response _);
                                    // For PUK the retry decision is based on the request status
                                    // alone, unlike the PIN branch, which reads UnlockSuccessful
                                    // from the response.
                                    if (!result.IsOk)
                                    {
                                        retry = true;
                                    }
                                }
                                else
                                {
                                    result = new RequestInfo(RequestStatus.Aborted, new GenericError(28, "No PUK code returned from callback, skipping unlock"));
                                }
                            }
                            else
                            {
                                result = new RequestInfo(RequestStatus.Aborted, new GenericError(28, "Could not get PUK code, callback is null"));
                            }

                            break;

                        // For any other status the callback is only informed and its return value
                        // is ignored; result keeps the successful status response and the loop
                        // ends.
                        default:
                            if (pinPukCallback != null)
                            {
                                pinPukCallback(status, triesRemaining);
                            }

                            break;
                    }
                }
            }
            while (retry);

            return result;
        }

        /// <summary>
        /// Each of these events is raised by its protected virtual On…Event method, so a subclass
        /// can override that method to filter events or add to them.
        /// </summary>
        public event XnpNetworkEventHandler NetworkEvent;

        public event XnpServerEventHandler ServerEvent;

        public event XnpStateChangeEventHandler StateChangeEvent;

        public event XnpSessionEventHandler SessionEvent;

        public event XnpDeviceStateChangeEventHandler DeviceStateChangeEvent;

        /// <summary>
        /// Handles only events whose header carries the supervisor interface id and whose address
        /// matches this handler's Address. Events with an unknown id, a payload of the wrong type,
        /// or a missing Device on Network and Session events stay unhandled and are passed to the
        /// base class.
        /// </summary>
        protected override void OnHandleDeviceEvent(uint deviceAddress, FiHeader headFi, DeviceFuncBase funcData)
        {
            bool unhandled = true;
            if (headFi.InterfaceId == (TU8)interfaceId && Address == deviceAddress)
            {
                // The message id is narrowed to a byte before being mapped to EventId; ids outside
                // the listed cases match none of them and fall through to the base class.
                switch ((EventId)(byte)headFi.MessageId)
                {
                    case EventId.Network:
                        Network_Event networkEvent = funcData as Network_Event;

                        if (null == networkEvent || null == networkEvent.Device)
                        {
                            break;
                        }

                        OnNetworkEvent(networkEvent);
                        unhandled = false;
                        break;

                    case EventId.Server:
                        Server_Event serverEvent = funcData as Server_Event;
                        if (null == serverEvent)
                        {
                            break;
                        }

                        OnServerEvent(serverEvent);
                        unhandled = false;
                        break;

                    case EventId.StateChange:
                        StateChange_Event stateChangeEvent = funcData as StateChange_Event;
                        if (null == stateChangeEvent)
                        {
                            break;
                        }

                        OnStateChangeEvent(stateChangeEvent);
                        unhandled = false;
                        break;

                    case EventId.Session:
                        Session_Event sessionEvent = funcData as Session_Event;
                        if (null == sessionEvent || null == sessionEvent.Device)
                        {
                            break;
                        }

                        OnSessionEvent(sessionEvent);
                        unhandled = false;
                        break;

                    case EventId.DeviceStateChange:
                        DeviceStateChange_Event deviceStateChangeEvent = funcData as DeviceStateChange_Event;
                        if (null == deviceStateChangeEvent)
                        {
                            break;
                        }

                        OnDeviceStateChangeEvent(deviceStateChangeEvent);
                        unhandled = false;
                        break;
                }
            }

            if (unhandled)
            {
                base.OnHandleDeviceEvent(deviceAddress, headFi, funcData);
            }
        }

        protected virtual void OnNetworkEvent(Network_Event networkEvent)
        {
            NetworkEvent?.Invoke(this, networkEvent);
        }

        protected virtual void OnServerEvent(Server_Event serverEvent)
        {
            ServerEvent?.Invoke(this, serverEvent);
        }

        protected virtual void OnStateChangeEvent(StateChange_Event stateChangeEvent)
        {
            StateChangeEvent?.Invoke(this, stateChangeEvent);
        }

        protected virtual void OnSessionEvent(Session_Event sessionEvent)
        {
            SessionEvent?.Invoke(this, sessionEvent);
        }

        protected virtual void OnDeviceStateChangeEvent(DeviceStateChange_Event deviceStateChangeEvent)
        {
            DeviceStateChangeEvent?.Invoke(this, deviceStateChangeEvent);
        }

        /// <summary>
        /// Only the EnteredToState reason releases a waiting SetState; events with any other reason
        /// are ignored, so the wait continues until the target state is actually entered or the
        /// timeout expires.
        /// </summary>
        protected virtual void HandleStateChangeEvent(object sender, StateChange_Event stateChangeEvent)
        {
            if (stateChangeEvent.Reason == StateChangeEventReason.EnteredToState)
            {
                stateChangedEvent.Set();
            }
        }

        /// <summary>
        /// Lets the owning code assign the serial number after construction, since the constructor
        /// does not take one.
        /// </summary>
        internal void SetSerialNumber(uint serialNumber)
        {
            SerialNumber = serialNumber;
        }
    }
}
