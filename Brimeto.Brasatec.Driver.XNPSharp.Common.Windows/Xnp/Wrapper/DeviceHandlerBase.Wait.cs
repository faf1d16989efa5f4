using System.Diagnostics;
using Brimeto.Core.XnpProtocol;
using Brimeto.Types.Devices;

namespace Brimeto.Xnp.Wrapper
{
    internal abstract partial class DeviceHandlerBase
    {
        /// <summary>
        /// Waits until count events with the command handle handleId have arrived (OnHandleDeviceEvent
        /// keeps the latest and a running count per handle), or the timeout passes. The callback,
        /// when given, sees each new event and can stop the wait early.
        /// </summary>
        public virtual IRequestInfo WaitForEvent(byte handleId, int count, int timeout, out IEventData eventData, EventReceivedCallback callback)
        {
            eventData = null;
            var watch = Stopwatch.StartNew();
            int seen = 0;
            while (true)
            {
                lock (_waitForFiEvents)
                {
                    EventHolder holder;
                    if (_waitForFiEvents.TryGetValue(handleId, out holder) && holder.Count > seen)
                    {
                        seen = holder.Count;
                        eventData = holder.Data;
                        bool continueWaiting = seen < count;
                        if (callback != null)
                        {
                            callback(seen, holder.Data, out continueWaiting);
                        }
                        if (!continueWaiting)
                        {
                            _waitForFiEvents.Remove(handleId);
                            return new RequestInfo(RequestStatus.Ok, null, handleId);
                        }
                    }
                }
                int remaining = timeout - (int)watch.ElapsedMilliseconds;
                if (remaining <= 0)
                {
                    return new RequestInfo(RequestStatus.Timeout, new GenericError(2, "Waiting for event timed out!"), handleId);
                }
                _waitHandle.WaitOne(remaining, false);
            }
        }

        /// <summary>
        /// Waits for the next event of type TEvent; Timeout when none arrives in time.
        /// </summary>
        public virtual IRequestInfo WaitForFiEvent<TEvent>(int timeout, out TEvent eventData)
        {
            eventData = WaitForFiEvent<TEvent>(timeout);
            if (eventData == null)
            {
                return new RequestInfo(RequestStatus.Timeout, new GenericError(2, "Waiting for event timed out!"));
            }
            return new RequestInfo(RequestStatus.Ok);
        }
    }
}
