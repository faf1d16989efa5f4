using System.ComponentModel;
using System.IO;
using System.Linq;

namespace Brimeto.Types.Devices
{
    /// <summary>
    /// Events the client sends to the server; MessageType and Origin are constants so every derived
    /// event reports Event and Client without further code.
    /// </summary>
    internal abstract class DeviceEventFromClient<T> : DeviceEvent
    {
        protected DeviceEventFromClient() : base()
        {
        }

        /// <summary>
        /// Returns the Event type message (constant).
        /// </summary>
        [Browsable(false)]
        public override CalrivoFIMessageType MessageType
        {
            get { return CalrivoFIMessageType.Event; }
        }

        /// <summary>
        /// Origin of the event. Identifies whether the information is
        /// from a server (SNR8XX) and is informing the client, or it is 
        /// from the client and is informing the server.
        /// </summary>
        public override CalrivoOriginSource Origin { get { return CalrivoOriginSource.Client; } }

        /// <summary>
        /// Static, so it is called on the closed generic type and yields a T rather than the base
        /// class; the reader advances past the unpacked data.
        /// </summary>
        public static T UnPack( BinaryReader reader)
        {
            T typedObject;
            Globals.UnPack(reader, out typedObject);
            return typedObject;
        }
    }
}
