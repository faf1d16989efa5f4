/*
 * Wraps one XNP device, identified by its bus address, on top of a shared XNP client. Requests and
 * events go out through the client tagged with a one-byte command handle that comes from a
 * wrapping counter, and reserved handles are skipped or refused. Incoming device events for this
 * address are counted per handle and passed on to FiEvent subscribers. The wait helpers attach a
 * temporary FiEvent handler, block on an AutoResetEvent until a matching event arrives or the
 * timeout ends, then detach the handler. Initialize must run before anything is sent or received.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using Brimeto.Types.Devices;
using Brimeto.Core.XnpProtocol;
using Brimeto.Core.Supervisor;

namespace Brimeto.Xnp.Wrapper
{
    internal abstract partial class DeviceHandlerBase : IXnpDeviceHandler
    {
        /// <summary>
        /// Assigned only in Initialize and used for every send, so it is null until Initialize has
        /// run.
        /// </summary>
        protected IXnpClientInternal _xnpClient;
        /// <summary>
        /// Handle allocator and reserved-handle list. Every access locks on this instance, because
        /// GetNext changes its internal counter.
        /// </summary>
        private readonly HandleId _eventHandles = new HandleId();
        /// <summary>
        /// Set in OnHandleDeviceEvent each time an event for this device has been recorded.
        /// </summary>
        private readonly AutoResetEvent _waitHandle = new AutoResetEvent(false);
        /// <summary>
        /// Per command handle, the number of events received and the latest event data. An entry is
        /// removed just before its handle is used again for a send, so counts for a reused handle
        /// start over.
        /// </summary>
        private readonly Dictionary<byte, EventHolder> _waitForFiEvents = new Dictionary<byte, EventHolder>(255);

        private string _name;
        private byte _actorType;
        private ushort _address;
        private uint _serialNumber;
        /// <summary>
        /// Backing delegate for FiEvent. It changes only through the compare-and-swap accessors and
        /// is read into a local before it is invoked.
        /// </summary>
        private XnpFiEventHandler _fiEvent;

        /// <summary>
        /// Leaves every field unset. Until Initialize is called, sends hit a null client, and that
        /// exception comes back as a Failed result.
        /// </summary>
        protected DeviceHandlerBase()
        {

        }
        protected DeviceHandlerBase(IXnpClientInternal xnpClient, byte actorType, ushort address, uint serialNumber, string name)
        {
            Initialize(xnpClient, actorType, address, serialNumber, name);
        }

        /// <summary>
        /// Stores the identity fields and then subscribes to the client's DeviceEvent. Address is
        /// assigned before the subscription because the handler uses it to filter incoming events.
        /// </summary>
        internal void Initialize(IXnpClientInternal xnpClient, byte actorType, ushort address, uint serialNumber, string name)
        {
            Name = name;
            ActorType = actorType;
            _xnpClient = xnpClient;
            Address = address;
            SerialNumber = serialNumber;
            _xnpClient.DeviceEvent += OnHandleDeviceEvent;
        }

        public string Name
        {
            get { return _name; }
            private set { _name = value; }
        }

        public byte ActorType
        {
            get { return _actorType; }
            private set { _actorType = value; }
        }

        public ushort Address
        {
            get { return _address; }
            private set { _address = value; }
        }

        public uint SerialNumber
        {
            get { return _serialNumber; }
            // The setter is protected, so derived handlers can change the serial number after
            // construction.
            protected set { _serialNumber = value; }
        }


        public virtual IRequestInfo SendRequest<TResponse>(IRequestData requestData, out TResponse responseData) where TResponse : class, IResponseData
        {
            // Allocates a fresh handle, so the reply cannot be confused with an earlier request.
            return SendRequest(GetNextHandleId(), requestData, out responseData);
        }

        public virtual IRequestInfo SendRequest<TResponse>(byte handleId, IRequestData requestData, out TResponse responseData) where TResponse : class, IResponseData
        {
            IResponseData data;
            var req = SendRequest(handleId, requestData, out data);
            // Cast with "as": if the client returns a different response type, responseData is
            // null while the returned status still reflects the client's result.
            responseData = data as TResponse;
            return req;
        }

        public virtual IRequestInfo SendEvent(IEventData eventData)
        {
            return SendEvent(GetNextHandleId(), eventData);
        }

        /// <summary>
        /// Works like the private SendRequest: it refuses a reserved handle, clears stale
        /// per-handle state, and turns any exception into a Failed result that carries the
        /// exception message.
        /// </summary>
        public virtual IRequestInfo SendEvent(byte handleId, IEventData eventData)
        {
            IRequestInfo result;
            try
            {
                if (HandleIdIsReserved(handleId))
                {
                    result = new RequestInfo(RequestStatus.ClientSoftwareError, new GenericError(0x01, "Trying to send event with a reserved handle!"));
                    return result;
                }

                // The handle byte wraps after 255 values, so an entry left from an earlier use is
                // removed and its count restarts.
                lock (_waitForFiEvents)
                {
                    if (_waitForFiEvents.ContainsKey(handleId))
                    {
                        _waitForFiEvents.Remove(handleId);
                    }
                }
                result = _xnpClient.SendEvent(eventData, handleId, Address);
            }
            catch (Exception ex)
            {
                result = new RequestInfo(RequestStatus.Failed, new GenericError(0x01, ex.Message));            
            }
            return result;
        }


        public virtual IRequestInfo WaitForEvent(byte handleId, int timeout, out IEventData eventData)
        {
            // Shortcut that waits for a single event.
            return WaitForEvent(handleId, 1, timeout, out eventData, null);
        }

        public virtual IRequestInfo WaitForEvent(byte handleId, int count, int timeout, out IEventData eventData)
        {
            return WaitForEvent(handleId, count, timeout, out eventData, null);
        }

        public virtual byte GetNextHandleId()
        {
            lock (_eventHandles)
            {
                return _eventHandles.GetNext();
            }
        }

        /// <summary>
        /// Matches on the exact runtime type, so subclasses of TEvent do not count. On timeout the
        /// wait result is ignored and default(TEvent) is returned. The handler is detached in both
        /// cases.
        /// </summary>
        public virtual TEvent WaitForFiEvent<TEvent>(int timeout)
        {
            var triggerEvent = new AutoResetEvent(false);
            var result = default(TEvent);

            XnpFiEventHandler func = (sender, fi, data) =>
            {
                if (typeof(TEvent) == data.GetType())
                {
                    result = (TEvent)data;
                    triggerEvent.Set();
                }
            };
            FiEvent += func;
            WaitForEvent(triggerEvent, timeout);
            FiEvent -= func;
            return result;
        }


        /// <summary>
        /// Returns Ok carrying the header's command handle when a TEvent arrives. On timeout it
        /// returns the Failed result from the static WaitForEvent.
        /// </summary>
        public virtual IRequestInfo WaitForFiEventNoData<TEvent>(int timeout)
        {
            var requestInfo = default(IRequestInfo);
            var triggerEvent = new AutoResetEvent(false);

            requestInfo = new RequestInfo(RequestStatus.Ok);

            XnpFiEventHandler func = (sender, fi, data) =>
            {
                if (typeof(TEvent) == data.GetType())
                {
                    requestInfo = new RequestInfo(RequestStatus.Ok, null, (byte)fi.CommandHandle);
                    triggerEvent.Set();
                }
            };

            FiEvent += func;
            var waitResult = WaitForEvent(triggerEvent, timeout);
            if (!waitResult.IsOk)
                requestInfo = waitResult;
            FiEvent -= func;

            return requestInfo;
        }

        /// <summary>
        /// The handler is attached before the request is sent, so events that arrive while the
        /// request is in flight are still collected. Events are counted only when validateEvent
        /// returns true, which means a null validator rejects every event and a positive count then
        /// times out. Example: with numEventsToReceive 3, the third accepted event makes Count 3
        /// &gt;= 3 and releases the wait. No wait happens if the request fails or the count is 0 or
        /// less. On timeout the status becomes Timeout, but responseData and any events already
        /// collected are still returned.
        /// </summary>
        public virtual IRequestInfo SendRequestAndWaitForFiEvent<TResponse, TEvent>(IRequestData requestData, byte commandHandle, int numEventsToReceive, int timeoutMs, EventValidationDelegate validateEvent, out TResponse responseData, out List<TEvent> receivedEvents) where TResponse : class, IResponseData where TEvent : DeviceEvent
        {
            var waitNextEvent = default(XnpFiEventHandler);

            var commandResponse = default(IRequestInfo);
            var validateEventInternal = validateEvent;
            var eventList = new List<TEvent>();
            var allEventsReceived = new AutoResetEvent(false);

            waitNextEvent = (sender, fi, data) =>
            {
                var validateEventResult = validateEventInternal != null && validateEventInternal(sender, fi, data);
                if (!validateEventResult)
                    return;

                // An accepted event of another type is added as null, because it is converted with
                // "as".
                eventList.Add(data as TEvent);

                if (eventList.Count >= numEventsToReceive)
                {
                    allEventsReceived.Set();
                }
            };

            FiEvent += waitNextEvent;

            commandResponse = SendRequest<TResponse>(commandHandle, requestData, out responseData);

            if (commandResponse.IsOk && numEventsToReceive > 0)
            {
                //wait for all events
                if (!allEventsReceived.WaitOne(timeoutMs, false))
                {
                    commandResponse = new RequestInfo(RequestStatus.Timeout, new GenericError(0, "Timeout waiting for event(s)"));
                }
            }

            FiEvent -= waitNextEvent;

            receivedEvents = eventList;

            return commandResponse;
        }

        public virtual IRequestInfo SendRequestAndWaitForFiEvent<TResponse, TEvent>(IRequestData requestData, int numEventsToReceive, int timeoutMs, out TResponse responseData, out List<TEvent> receivedEvents) where TResponse : class, IResponseData where TEvent : DeviceEvent
        {
            // The same handle is used for the request and for the validator, so only events the
            // device tags with this request's handle are counted.
            var commandHandle = GetNextHandleId();

            EventValidationDelegate validateEvent = (sender, fi, data) =>
                                                        data.GetType() == typeof(TEvent)
                                                        && fi.CommandHandle == commandHandle;

            return SendRequestAndWaitForFiEvent<TResponse, TEvent>(requestData, commandHandle, numEventsToReceive, timeoutMs, validateEvent, out responseData, out receivedEvents);
        }

        /// <summary>
        /// Expects exactly one event. receivedEvent is null unless the request succeeded and at
        /// least one event was collected.
        /// </summary>
        public virtual IRequestInfo SendRequestAndWaitForFiEvent<TResponse, TEvent>(IRequestData requestData, int timeoutMs, out TResponse responseData, out TEvent receivedEvent) where TResponse : class, IResponseData where TEvent : DeviceEvent
        {
            //executing this version of SendRequestAndWaitForFiEvent we expect 1 event to be received
            var commandHandle = GetNextHandleId();

            EventValidationDelegate validateEvent = (sender, fi, data) =>
                                                        data.GetType() == typeof(TEvent)
                                                        && fi.CommandHandle == commandHandle;

            List<TEvent> eventsReceived;

            var reqInfo = SendRequestAndWaitForFiEvent<TResponse, TEvent>(requestData, commandHandle, 1, timeoutMs, validateEvent, out responseData, out eventsReceived);

            if (reqInfo.IsOk && eventsReceived != null && eventsReceived.Count >= 1)
            {
                receivedEvent = eventsReceived[0];
            }
            else
            {
                receivedEvent = null;
            }

            return reqInfo;
        }

        /// <summary>
        /// Lock-free subscription. If another thread changes _fiEvent between the read and
        /// CompareExchange, the exchange fails and the loop retries with the new value, so no
        /// concurrent add or remove is lost.
        /// </summary>
        public event XnpFiEventHandler FiEvent
        {
            add
            {
                XnpFiEventHandler original;
                XnpFiEventHandler newHandler;
                do
                {
                    original = _fiEvent;
                    newHandler = (XnpFiEventHandler)Delegate.Combine(original, value);
                } while (original != Interlocked.CompareExchange(ref _fiEvent, newHandler, original));
            }
            remove
            {
                XnpFiEventHandler original;
                XnpFiEventHandler newHandler;
                do
                {
                    original = _fiEvent;
                    // Delegate.Remove takes out the last matching occurrence of the handler, and
                    // the result is null once the list is empty.
                    newHandler = (XnpFiEventHandler)Delegate.Remove(original, value);
                } while (original != Interlocked.CompareExchange(ref _fiEvent, newHandler, original));
            }
        }

        /// <summary>
        /// Resets the handle and then waits up to timeout milliseconds. A timeout gives Failed with
        /// error code 2, unlike the Timeout status used by SendRequestAndWaitForFiEvent.
        /// </summary>
        private static IRequestInfo WaitForEvent(EventWaitHandle handle, int timeout)
        {
            var requestInfo = new RequestInfo(RequestStatus.Ok);

            handle.Reset();
            var h = handle.WaitOne(timeout, false);

            if (!h)
            {
                requestInfo = new RequestInfo(RequestStatus.Failed,
                    new GenericError(2, "Waiting for event timed out!"));
            }

            return requestInfo;
        }
        /// <summary>
        /// Shared path for the generic overloads. responseData stays null when the handle is
        /// reserved. Exceptions from the client become a Failed result instead of being thrown.
        /// </summary>
        private IRequestInfo SendRequest(byte handleId, IRequestData requestData, out IResponseData responseData)
        {
            responseData = null;
            IRequestInfo result;
            try
            {
                if (HandleIdIsReserved(handleId))
                {
                    result = new RequestInfo(RequestStatus.ClientSoftwareError, new GenericError(0x01, "Trying to send request with a reserved handle!"));
                    return result;
                }

                lock (_waitForFiEvents)
                {
                    if (_waitForFiEvents.ContainsKey(handleId))
                    {
                        _waitForFiEvents.Remove(handleId);
                    }
                }
                result = _xnpClient.SendRequest(requestData, handleId, Address, out responseData);
            }
            catch (Exception ex)
            {
                result = new RequestInfo(RequestStatus.Failed, new GenericError(0x01, ex.Message));
            }
            return result;
        }

        /// <summary>
        /// Events for other addresses are ignored. Everything else runs under the _waitForFiEvents
        /// lock, including the FiEvent subscribers, so other threads that send with this handler
        /// wait until those subscribers return.
        /// </summary>
        protected virtual void OnHandleDeviceEvent(uint deviceAddress, FiHeader headFi, DeviceFuncBase funcData)
        {
            if (deviceAddress != Address) return;

            lock (_waitForFiEvents)
            {
                var data = funcData as IEventData;
                // The header's command handle is cut to a byte to match the one-byte keys.
                var handle = (byte)headFi.CommandHandle;

                if (_waitForFiEvents.ContainsKey(handle))
                {
                    var holder = _waitForFiEvents[handle];
                    // Repeated events on the same handle increase the count, and only the newest
                    // data is kept.
                    holder.Count++;
                    holder.Data = data;
                }
                else
                {
                    var holder = new EventHolder();
                    holder.Count = 1;
                    holder.Data = data;
                    holder.Handle = handle;
                    _waitForFiEvents[handle] = holder;
                }

                _waitHandle.Set();

                // The delegate is copied to a local so that a concurrent unsubscribe cannot set it
                // to null between the check and the call. Subscribers are not called when the
                // function data is not an IEventData.
                var fiEvent = _fiEvent;
                if (fiEvent != null && data != null)
                    fiEvent(this, headFi, data);
            }
        }

        /// <summary>
        /// Turns a refused reservation into an exception. HandleId itself throws once MaxReserved
        /// handles are held, even when the same id is reserved again.
        /// </summary>
        private void ReserveHandleId(byte handleId)
        {
            lock (_eventHandles)
            {
                if (!_eventHandles.ReserveHandleId(handleId))
                {
					throw new Exception("Failed to reserve handle id");
                }
            }
        }

        /// <summary>
        /// Removes every occurrence of the id from the reserved list.
        /// </summary>
        private void FreeHandleId(byte handleId)
        {
            lock (_eventHandles)
            {
                if (!_eventHandles.FreeHandleId(handleId))
                {
				    throw new Exception("Failed to free handle id");
                }
            }
        }

        private bool HandleIdIsReserved(byte handleId)
        {
            lock (_eventHandles)
            {
                return _eventHandles.HandleIdIsReserved(handleId);
            }
        }

        /// <summary>
        /// Wrapping byte counter with a short list of reserved values. Example: with _next at 4 and
        /// 5 reserved, GetNext moves past 5 and returns 6. It starts at 0, so the first value
        /// returned is 1. After 255 it wraps, so 0 can be handed out.
        /// </summary>
        internal class HandleId
        {
            private const int MaxReserved = 1;

            private readonly List<byte> _reserved = new List<byte>();

            private byte _next;
            public byte GetNext()
            {
                do
                {
                    _next = (byte)(_next + 1);
                } while (_reserved.Contains(_next));

                return _next;
            }

            public bool ReserveHandleId(byte handleId)
            {
                  // Checked before the duplicate test, so with one id held any further call
                  // throws. This also stops the reserved list from ever holding all 256 values,
                  // which would leave GetNext looping forever.
                  if (_reserved.Count >= MaxReserved)
                    throw new Exception(string.Format("Trying to reserve more handle id:s than the allowed {0}", MaxReserved));

                if (!_reserved.Contains(handleId))
                    _reserved.Add(handleId);

                return _reserved.Contains(handleId);
            }

            public bool FreeHandleId(byte handleId)
            {
                while (_reserved.Contains(handleId))
                {
                    _reserved.Remove(handleId);
                }

                return !_reserved.Contains(handleId);
            }

            public bool HandleIdIsReserved(byte handleId)
            {
                return _reserved.Contains(handleId);
            }
        }

        /// <summary>
        /// Per-handle record in _waitForFiEvents, holding the event count and the most recent event
        /// data.
        /// </summary>
        internal class EventHolder
        {
            public int Count { get; set; }
            public IEventData Data { get; set; }
            public byte Handle { get; set; }
        }
    }
}
