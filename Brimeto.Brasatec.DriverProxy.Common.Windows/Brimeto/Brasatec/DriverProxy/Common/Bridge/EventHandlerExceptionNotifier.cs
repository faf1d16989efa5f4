using System;
using System.Diagnostics;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
    /// <summary>
    /// Reports exceptions thrown by event handlers and listener callbacks, which run on the bridge's
    /// own threads where no caller could catch them.
    /// </summary>
    public sealed class EventHandlerExceptionNotifier
    {
        private static readonly EventHandlerExceptionNotifier instance = new EventHandlerExceptionNotifier();

        public static EventHandlerExceptionNotifier Instance
        {
            get { return instance; }
        }

        public void OnExceptionOccured(object sender, Exception exception)
        {
            Trace.TraceError("{0}: exception in an event handler: {1}", sender == null ? "(null)" : sender.GetType().FullName, exception);
        }
    }
}
