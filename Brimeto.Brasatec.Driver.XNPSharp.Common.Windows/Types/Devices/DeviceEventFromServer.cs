using System.ComponentModel;
using System.IO;
using System.Linq;

namespace Brimeto.Types.Devices
{
    /// <summary>
    /// Events the server sends to the client; it matches the client-side class except that Origin
    /// reports Server.
    /// </summary>
    internal abstract class DeviceEventFromServer<T> : DeviceEvent
    {
        /// <summary>
        /// Returns the Event type message (constant).
        /// </summary>
        [Browsable (false)]
        public override CalrivoFIMessageType MessageType
        {
            get { return CalrivoFIMessageType.Event; }
        }

        /// <summary>
        /// Origin of the event. Identifies whether the information is
        /// from a server (SNR8XX) and is informing the client, or it is 
        /// from the client and is informing the server.
        /// </summary>
        public override CalrivoOriginSource Origin { get { return CalrivoOriginSource.Server; } }

        /// <summary>
        /// Same unpacking as the client-side event: one T read from the reader's current position,
        /// leaving the reader just past it.
        /// </summary>
        public static T UnPack(BinaryReader reader)
        {
            T typedObject;
            Globals.UnPack(reader, out typedObject);
            return typedObject;
        }
    }
}
