/*
 * Turns the driver's RTK connection status callbacks into NtripConnectionStatusChangedEventArgs.
 * It translates the proxy status to GPRSNtripStartStatus and queues the event on EventInvokeQueue.
 */
using System;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
    class RtkConnectionStatusListener :
        IRTKConnectionStatusListenerProxy, IListenerBridge<NtripConnectionStatusChangedEventArgs>
    {
        /// <summary>
        /// Empty subclass whose inherited Map translates between GPRSNtripStartStatus and
        /// GPRSNtripStartStatusProxy.
        /// </summary>
        private class GprsNtripStartStatusMapping : MappingTable<GprsNtripStartStatusMapping, GPRSNtripStartStatus, GPRSNtripStartStatusProxy>
        {
        }

        public IEventInvokeQueue<NtripConnectionStatusChangedEventArgs> EventInvokeQueue { get; set; }

        public EventHandler<NtripConnectionStatusChangedEventArgs> EventHandler { get; set; }

        public override void onConnectionStateChanged(RTKConnectionStatusUpdateProxy ntripConnectionStatusUpdate)
        {
            // The queue is read once so the null check and the Enqueue use the same instance. With
            // no queue attached, the status update is dropped.
            var eventInvokeQueue = this.EventInvokeQueue;
            if (eventInvokeQueue == null)
            {
                return;
            }

            eventInvokeQueue.Enqueue(new NtripConnectionStatusChangedEventArgs(GprsNtripStartStatusMapping.Map.MapValueToKey(ntripConnectionStatusUpdate.getStatus())));
        }
    }
}
