/*
 * Holds a trace channel's name and description as two settable properties, both filled by the
 * constructor.
 */
namespace Brimeto.Xnp.Wrapper.Reflection
{
    /// <summary>
    /// Name and description of a trace channel.
    /// </summary>
    internal class TraceChannelInfo
    {
        private string _traceChannelName;
        private string _traceChannelDescriptiion;

        public string TraceChannelName
        {
            get { return _traceChannelName; }
            set { _traceChannelName = value; }
        }
        
        public string TraceChannelDescriptiion
        {
            get { return _traceChannelDescriptiion; }
            set { _traceChannelDescriptiion = value; }
        }

        /// <summary>
        /// Neither argument is checked, so null names or descriptions are stored as given.
        /// </summary>
        public TraceChannelInfo(string traceChannelName, string traceChannelDescription)
        {
            TraceChannelName = traceChannelName;
            TraceChannelDescriptiion = traceChannelDescription;
        }
    }
}
