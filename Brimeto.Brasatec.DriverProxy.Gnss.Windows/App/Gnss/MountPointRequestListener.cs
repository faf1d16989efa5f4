/*
 * Answers the driver's blocking request to choose a mount point. The native list of
 * semicolon-separated entries is parsed into string arrays and handed to the managed EventHandler
 * on a thread-pool task. The chosen name is returned once the handler finishes. EventInvokeQueue
 * is used only for its Sensor, to log errors.
 */
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
    class MountPointRequestListener :
        IMountPointRequestCallbackProxy, IListenerBridge<MountPointRequestedEventArgs>
    {
        public IEventInvokeQueue<MountPointRequestedEventArgs> EventInvokeQueue { get; set; }

        public EventHandler<MountPointRequestedEventArgs> EventHandler { get; set; }


        public override string selectMountPointList(MountPointListProxy mountPointList)
        {
            var nativeMountPointList = mountPointList.getList();
            var managedMountPointList = new List<string[]>();
            for (int i = 0; i < nativeMountPointList.Count; i++)
            {
                try
                {
                    // For example, "STR;MP1;Town" splits into three fields, and dropping the first
                    // gives ["MP1","Town"], which is kept because more than two fields were
                    // present. "X;MP2" yields ["MP2"] and is discarded, and an entry with no
                    // separator yields an empty array that is also discarded.
                    var mountPointString = nativeMountPointList[i].Split(';');
                    var mountPointArray = new string[mountPointString.Length - 1];
                    Array.Copy(mountPointString, 1, mountPointArray, 0, mountPointArray.Length);
                    if (mountPointString.Length > 2)
                    {
                        managedMountPointList.Add(mountPointArray);
                    }
                }
                catch (NullReferenceException ex)
                {
                    // A null entry makes Split throw. It is logged with its index and skipped, and
                    // the remaining entries are still parsed.
                    this.EventInvokeQueue.Sensor.ErrorLog("MountPointRequestListener", "Unable to convert native mountpoint string on index {0}.", i);
                }
            }
            var mountPointRequest = new MountPointRequestedEventArgs(() => managedMountPointList);
            var mountPoint = string.Empty;
            using (var resetEvent = new System.Threading.ManualResetEvent(false))
            {
                // The handler runs on a thread-pool task while this thread waits on the reset
                // event, so the driver gets the selection as this call's return value.
                System.Threading.Tasks.Task.Run(() =>
                    {
                        try
                        {
                            var eventHandler = EventHandler;
                            if (eventHandler != null)
                            {
                                eventHandler.Invoke(this, mountPointRequest);
                                // A cancelled request or an empty mount point leaves the result as
                                // the empty string, which is also returned when no handler is
                                // attached or the handler throws.
                                if (!mountPointRequest.Cancel && !string.IsNullOrEmpty(mountPointRequest.MountPoint))
                                {
                                    mountPoint = mountPointRequest.MountPoint;
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            EventInvokeQueue.Sensor.ErrorLog("EventHandler<MountPointRequestedEventArgs>", ex, "MountPointRequest handler");
                            EventHandlerExceptionNotifier.Instance.OnExceptionOccured(this, ex);
                        }
                        finally
                        {
                            // The event is set in finally so that WaitOne returns even when the
                            // handler throws.
                            resetEvent.Set();
                        }
                    });

                resetEvent.WaitOne();
                return mountPoint;
            }
        }
    }
}
