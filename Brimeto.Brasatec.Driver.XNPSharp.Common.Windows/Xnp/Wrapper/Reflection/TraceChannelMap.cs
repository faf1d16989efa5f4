using System.Collections.Generic;


namespace Brimeto.Xnp.Wrapper.Reflection
{
    /// <summary>
    /// Represents the index of Trace IDs to names and information
    /// </summary>
    internal class TraceChannelMap : Dictionary<uint, TraceChannelInfo>
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public TraceChannelMap() : base()
        {

        }
    }
}
