/*
 * Event data that carries a trace mask, a trace channel and a Trace_Event together; the
 * constructor sets all three, and each stays writable through its property afterwards.
 */
using Brimeto.Core.Supervisor;

namespace Brimeto.Xnp.Wrapper
{
    internal class ClientTraceEventArgs : System.EventArgs
    {
        private uint m_traceMask;
        private ushort m_traceChannel;
        private Trace_Event m_traceEvent;

        public uint TraceMask
        {
            get => m_traceMask;
            set => m_traceMask = value;
        }

        public ushort TraceChannel
        {
            get => m_traceChannel;
            set => m_traceChannel = value;
        }

        public Trace_Event TraceEvent
        {
            get => m_traceEvent;
            set => m_traceEvent = value;
        }

        /// <summary>
        /// Assigns through the properties rather than the fields, so each setter runs at
        /// construction.
        /// </summary>
        public ClientTraceEventArgs(uint traceMask, ushort channel, Trace_Event traceEvent)
        {
            TraceMask = traceMask;
            TraceChannel = channel;
            TraceEvent = traceEvent;
        }
    }
}
