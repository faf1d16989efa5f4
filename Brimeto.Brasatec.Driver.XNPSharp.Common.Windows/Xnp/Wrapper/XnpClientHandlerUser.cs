using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.InstrumentConnect;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Xnp.Wrapper.Reflection;

namespace Brimeto.Xnp.Wrapper
{
    using Brimeto.Core.Supervisor;

    internal partial class XnpClientHandlerUser : XnpClientHandlerBase, IXnpClientUser
    {
        #region Inherited Functions
        private SubscriptionFlag m_subscriptions;
        private readonly TU32 m_sessionTimeout;
        private readonly TArray<DeviceInstance> m_deviceOrder = new TArray<DeviceInstance>();
        private readonly List<GenericDeviceHandler> m_deviceHandlers = new List<GenericDeviceHandler>();

        #region Constructors

        /// <summary>
        /// Starts with the 0x31 subscription mask. Use the other constructor to choose a different
        /// starting set.
        /// </summary>
        public XnpClientHandlerUser(string clientName, uint sessionTimeout)
            : this(clientName, sessionTimeout, (SubscriptionFlag)0x31)
        {
        }

        /// <summary>
        /// Only records the settings here. Nothing is sent until the base class calls OnConnect,
        /// which runs DoConnect.
        /// </summary>
        public XnpClientHandlerUser(string clientName, uint sessionTimeout, SubscriptionFlag initialSubscriptions)
            : base(clientName)
        {
            m_sessionTimeout = sessionTimeout;
            AccessLevel = InstrumentAccessLevel.User;
            m_subscriptions = initialSubscriptions;
        }

        #endregion

        /// <summary>
        /// Destructor
        /// </summary>
        ~XnpClientHandlerUser()
        {
            //Call the Dispose to clean the object
            Dispose(false);
        }


        private IRequestInfo DoConnect()
        {
            byte handleId = SupervisorHandler.GetNextHandleId();
            // Sends the current device list and subscription mask, so devices and subscriptions
            // added while disconnected take effect here.
            Prepare_Request request = new Prepare_Request((TStringA)Name, (TU32)(uint)m_subscriptions, StateId.Run, m_sessionTimeout, m_deviceOrder);
            Prepare_Response response;
            // If the request fails, the event wait and device setup are skipped, and the failed
            // result is returned after the cancellation check.
            IRequestInfo connectionAttempt = ((IXnpDeviceHandler)SupervisorHandler).SendRequest<Prepare_Response>(handleId, request, out response);
            if (connectionAttempt.IsOk)
            {
                ((IXnpDeviceHandler)SupervisorHandler).WaitForEvent(handleId, 45000, out IEventData gevt);
                // Any other event, or none at all within the 45000 ms wait, is reported as "Event
                // type is incorrect".
                if (gevt is PrepareComplete_Event evt)
                {
                    if (evt.CurrentState != StateId.Run)
                    {
                        return new RequestInfo(RequestStatus.Failed, new GenericError(0, $"Current state {evt.CurrentState} does not equal desired state {StateId.Run}"));
                    }

                    // The event must belong to this client's prepare request. A different client
                    // ID is reported as an error.
                    if (!string.Equals((string)evt.ClientId, Name))
                    {
                        return new RequestInfo(RequestStatus.Failed, new GenericError(0, $"Client ID in prepare response '{evt.ClientId}' does not equal client ID in request '{Name}'"));
                    }

                    lock (m_deviceHandlers)
                    {
                        for (int i = 0; i < evt.Devices.Length; i++)
                        {
                            DeviceHandlerInfo deviceInfo = evt.Devices[i];
                            // The device array is read as ending at the first entry with state 0
                            // or address 0. Later entries are ignored.
                            if (deviceInfo.CurrentState == 0)
                                break;

                            if (deviceInfo.DeviceHandlerAddress.Value == 0)
                                break;

                            DeviceMatcher deviceMatcher = new DeviceMatcher((TU8)(byte)deviceInfo.DeviceHandlerInstance.Type, (TU32)deviceInfo.DeviceHandlerInstance.Serial);
                            // An existing handler is reused so that handlers already given to
                            // callers stay valid across reconnects.
                            int clientHandlerIndex = m_deviceHandlers.FindIndex(deviceMatcher.IsMatchingDevice);
                            if (clientHandlerIndex >= 0)
                            {
                                // found the device handler client instance, update the info in case it changed
                                GenericDeviceHandler client = m_deviceHandlers[clientHandlerIndex];
                                // Reinitializes only when the address changed, and keeps the
                                // handler's existing name.
                                if (client.Address != deviceInfo.DeviceHandlerAddress.Value)
                                {
                                    client.Initialize(this, (byte)deviceInfo.DeviceHandlerInstance.Type,
                                        (ushort)deviceInfo.DeviceHandlerAddress.Value,
                                        deviceInfo.DeviceHandlerInstance.Serial, client.Name);
                                }

                                connectionAttempt = SetupConnectionToDevice(m_deviceHandlers[clientHandlerIndex].Address);
                            }
                            else
                            {
                                GenericDeviceHandler client = new GenericDeviceHandler();
                                // Devices whose name cannot be resolved are named "Unknown".
                                string deviceName = DeviceSetupHelper.GetDeviceName((byte)deviceInfo.DeviceHandlerInstance.Type);
                                if (string.IsNullOrEmpty(deviceName))
                                {
                                    deviceName = "Unknown";
                                }
                                client.Initialize(this, (byte)deviceInfo.DeviceHandlerInstance.Type,
                                    (ushort)deviceInfo.DeviceHandlerAddress.Value,
                                    deviceInfo.DeviceHandlerInstance.Serial, deviceName);
                                // The handler is added to the list even if its setup fails, so a
                                // later reconnect will find and reuse it.
                                connectionAttempt = SetupConnectionToDevice(client.Address);
                                m_deviceHandlers.Add(client);
                            }

                            // Stops at the first device that fails. The failure becomes the
                            // connect result, and any devices after it are not set up.
                            if (!connectionAttempt.IsOk)
                                break;
                        }
                    }
                }
                else
                {
                    return new RequestInfo(RequestStatus.Failed, new GenericError(0, "Event type is incorrect."));
                }
            }

            // Runs on every path that gets here, so a canceled connect throws instead of returning
            // a result.
            ThrowIfCanceled();

            return connectionAttempt;
        }

        protected override IRequestInfo OnConnect()
        {
            return DoConnect();
        }

        /// <summary>
        /// A reconnect repeats the full prepare, using the current device order and subscriptions.
        /// </summary>
        protected override IRequestInfo OnReconnect()
        {
            return DoConnect();
        }

        protected override void OnConnectionStateChanged()
        {
            if (ConnectionState == XnpConnectionState.Disconnected)
            {
                // Clears the device list when disconnected, so the next prepare request starts
                // with no devices. The handler list is kept.
                m_deviceOrder.Clear();
            }

            base.OnConnectionStateChanged();
        }

        /// <summary>
        /// Gets the DeviceHandler object that represents the device(s) of the specified device type and/or serial number.
        /// </summary>
        /// <param name="deviceType">The device type of the devices to recieve.</param>
        /// <param name="serialNumber">The serial number to match to. Use 0 to match any device of the specified type.</param>
        /// <returns>A device handler object. Null is returned if the device is not added.</returns>
        public virtual IXnpDeviceHandler GetDeviceHandler(byte deviceType, uint serialNumber)
        {
            // Type 255 means the supervisor itself. It is never looked up in the handler list.
            if (deviceType == byte.MaxValue)
            {
                if (serialNumber == 0 || SupervisorHandler.SerialNumber == serialNumber)
                {
                    return SupervisorHandler;
                }

                return null;
            }

            DeviceMatcher deviceMatcher = new DeviceMatcher((TU8)deviceType, (TU32)serialNumber);
            // With serial number 0 this returns the first handler of that type in the list.
            return m_deviceHandlers.FirstOrDefault(deviceMatcher.IsMatchingDevice);
        }


        /// <summary>
        /// Adds a device type to the list of available devices for this client.
        /// </summary>
        /// <param name="deviceType">The device type of the devices to add.</param>
        /// <returns>A RequestInfo object - not a specific device hander. To get the specific device handler use the GetDeviceHandler function</returns>
        public virtual IRequestInfo AddDevice(byte deviceType)
        {
            return AddDevice(deviceType, out IXnpDeviceHandler _);
        }

        /// <summary>
        /// Adds a device type to the list of available devices for this client.
        /// </summary>
        /// <param name="deviceType">The device type of the devices to add.</param>
        /// <param name="deviceHandler">A specific device hander for the recieved device</param>
        /// <returns>A RequestInfo object</returns>
        public virtual IRequestInfo AddDevice(byte deviceType, out IXnpDeviceHandler deviceHandler)
        {
            return AddDevice(deviceType, 0, out deviceHandler);
        }

        /// <summary>
        /// Adds a device type to the list of available devices for this client.
        /// </summary>
        /// <param name="deviceType">The device type of the devices to add.</param>
        /// <param name="serialNumber">The serial number to match to. Use 0 to recieve all devices of the specified type.</param>
        /// <returns>A RequestInfo object - not a specific device hander. To get the specific device handler use the GetDeviceHandler function</returns>
        public virtual IRequestInfo AddDevice(byte deviceType, uint serialNumber)
        {
            return AddDevice(deviceType, serialNumber, out IXnpDeviceHandler _);
        }

        /// <summary>
        /// Adds a device type to the list of available devices for this client.
        /// </summary>
        /// <param name="deviceType">The device type of the devices to add.</param>
        /// <param name="serialNumber">The serial number to match to. Use 0 to recieve all devices of the specified type.</param>
        /// <param name="deviceHandler">A specific device handler for the recieved device.</param>
        /// <returns>A RequestInfo object</returns>
        public virtual IRequestInfo AddDevice(byte deviceType, uint serialNumber, out IXnpDeviceHandler deviceHandler)
        {
            deviceHandler = null;
            // Type 0 and type 255 (the supervisor) cannot be added.
            if (deviceType == 0 || deviceType == byte.MaxValue)
            {
                return new RequestInfo(RequestStatus.Failed, new GenericError(0, "DeviceType of 0 or 255 is not valid"));
            }

            DeviceMatcher deviceMatcher = new DeviceMatcher((TU8)deviceType, (TU32)serialNumber);
            lock (m_deviceOrder)
            {
                // A serial number of 0 matches any entry of that type. Once an entry with serial 0
                // is present, another of the same type is refused, and the reverse is also true.
                if (!m_deviceOrder.Exists(deviceMatcher.IsMatchingDevice))
                {
                    m_deviceOrder.Add(new DeviceInstance((TU8)deviceType, (TU32)serialNumber));

                    // While disconnected, the device is only recorded. It is registered at the
                    // next connect.
                    if (IsConnected)
                    {
                        IRequestInfo reqInfo = SupervisorHandler.RegisterClientToDevice<GenericDeviceHandler>(deviceType, 0, serialNumber, out GenericDeviceHandler deviceHandler1);
                        deviceHandler = deviceHandler1;
                        // The handler is added to the list without checking reqInfo.
                        m_deviceHandlers.Add(deviceHandler1);

                        return reqInfo;
                    }
                    else
                    {
                        return new RequestInfo(RequestStatus.Ok);
                    }
                }
                else
                {
                    return new RequestInfo(RequestStatus.Failed, new GenericError(0, "Device is already in list"));
                }
            }
        }

        /// <summary>
        /// Removes a device type from the list of available devices for this client.
        /// </summary>
        /// <param name="deviceType">The device type of the devices to remove.</param>
        /// <returns>A RequestInfo object - not a specific device hander. To get the specific device handler use the GetDeviceHandler function</returns>
        public virtual IRequestInfo RemoveDevice(byte deviceType)
        {
            return RemoveDevice(deviceType, 0);
        }

        /// <summary>
        /// Removes a device type from the list of available devices for this client.
        /// </summary>
        /// <param name="deviceType">The device type of the devices to remove.</param>
        /// <param name="serialNumber">The serial number to remove. Use 0 to remove matching all devices of the specified type.</param>
        /// <returns>A RequestInfo object</returns>
        public virtual IRequestInfo RemoveDevice(byte deviceType, uint serialNumber)
        {
            IRequestInfo reqInfo = new RequestInfo(RequestStatus.Ok);
            DeviceMatcher deviceMatcher = new DeviceMatcher((TU8)deviceType, (TU32)serialNumber);
            lock (m_deviceOrder)
            {
                // With serial number 0, only the first entry of that type is removed.
                int deviceIndex = m_deviceOrder.FindIndex(deviceMatcher.IsMatchingDevice);
                if (deviceIndex >= 0)
                {
                    m_deviceOrder.RemoveAt(deviceIndex);
                    lock (m_deviceHandlers)
                    {
                        // While disconnected there is nothing to unregister. The matching handler
                        // stays in the handler list.
                        if (IsConnected)
                        {
                            GenericDeviceHandler deviceHandlerToRemove = m_deviceHandlers.FirstOrDefault(deviceMatcher.IsMatchingDevice);
                            if (deviceHandlerToRemove != null)
                            {
                                reqInfo = SupervisorHandler.UnregisterClientFromDevice(deviceHandlerToRemove);
                                // The handler is removed from the list even if unregistering
                                // fails. The failure is still returned to the caller.
                                m_deviceHandlers.Remove(deviceHandlerToRemove);
                            }
                        }
                    }
                }
                else
                {
                    reqInfo = new RequestInfo(RequestStatus.Failed, new GenericError(0, "Could not find a matching device."));
                }
            }

            return reqInfo;
        }

        /// <summary>
        /// Adds a subscription to the instrument.
        /// </summary>
        /// <param name="subscriptions">Subscriptions to add</param>
        /// <returns>RequestInfo indicating success or failure</returns>
        public virtual IRequestInfo AddSubscriptions(SubscriptionFlag subscriptions)
        {
            // The mask is updated even when disconnected, so the next prepare request sends the
            // merged set.
            m_subscriptions = (SubscriptionFlag)((uint)m_subscriptions | (uint)subscriptions);
            return IsConnected ? DoAddSubscriptions(subscriptions) : new RequestInfo(RequestStatus.Ok);
        }

        /// <summary>
        /// Removes a subscription from the instrument.
        /// </summary>
        /// <param name="subscriptions">Subscriptions to remove</param>
        /// <returns>RequestInfo indicating success or failure</returns>
        public virtual IRequestInfo RemoveSubscriptions(SubscriptionFlag subscriptions)
        {
            // Clears the given bits from the stored mask. The result is kept whether or not the
            // request below succeeds.
            m_subscriptions = (SubscriptionFlag)((uint)m_subscriptions & (uint)~(byte)subscriptions);
            return IsConnected ? DoRemoveSubscriptions(subscriptions) : new RequestInfo(RequestStatus.Ok);
        }

        private IRequestInfo DoAddSubscriptions(SubscriptionFlag subscriptions)
        {
            // Only the requested bits are sent, not the whole mask.
            var request = new Subscribe_Request(SubscriptionCommand.Subscribe, (TU8)(byte)subscriptions, 0, 0, 0);
            return ((IXnpDeviceHandler)SupervisorHandler).SendRequest(request, out Subscribe_Response _);
        }

        private IRequestInfo DoRemoveSubscriptions(SubscriptionFlag subscriptions)
        {
            var request = new Subscribe_Request(SubscriptionCommand.Unsubscribe, (TU8)(byte)subscriptions, 0, 0, 0);
            return ((IXnpDeviceHandler)SupervisorHandler).SendRequest(request, out Subscribe_Response _);
        }
        #endregion



        #region DeviceMatcher
        private class DeviceMatcher
        {
            private readonly TU8 m_deviceType;
            private readonly TU32 m_serialNumber;

            public DeviceMatcher(TU8 deviceType, TU32 serialNumber)
            {
                m_deviceType = deviceType;
                m_serialNumber = serialNumber;
            }

            /// <summary>
            /// Serial number 0 matches any device of the type. Otherwise both the type and the
            /// serial number must be equal.
            /// </summary>
            public bool IsMatchingDevice(DeviceInstance device)
            {
                return m_serialNumber == 0 && m_deviceType == device.Type ||
                    m_deviceType == device.Type && m_serialNumber == device.Serial;
            }

            /// <summary>
            /// Applies the same rule as above, using the handler's actor type and serial number.
            /// </summary>
            public bool IsMatchingDevice(IXnpDeviceHandler deviceHandler)
            {
                return m_serialNumber == 0 && m_deviceType == deviceHandler.ActorType ||
                       m_deviceType == deviceHandler.ActorType && m_serialNumber == deviceHandler.SerialNumber;
            }
        }
        #endregion
    }
}
