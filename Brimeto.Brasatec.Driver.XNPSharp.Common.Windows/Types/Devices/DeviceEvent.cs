using System.Linq;

namespace Brimeto.Types.Devices
{
    /// <summary>
    /// Base class for all event messages. 
    /// To keep common events to a single definintion,
    /// we use generics (type <b>T</b>) for the actual response data.
    /// 
    /// All event messages are derived from the DeviceFuncBase base
    /// class and must implement IEventData.
    /// </summary>
    internal abstract class DeviceEvent : DeviceFuncBase, IEventData
    {
        protected DeviceEvent() : base()
        {
        }

        /// <summary>
        /// Each subclass fixes this to a constant, so an event's direction follows from its type
        /// alone rather than from anything read off the wire.
        /// </summary>
        public abstract CalrivoOriginSource Origin { get; }
    }
}
