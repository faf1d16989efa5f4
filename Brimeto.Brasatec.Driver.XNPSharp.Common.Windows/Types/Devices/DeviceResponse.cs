using System.ComponentModel;
using System.IO;

namespace Brimeto.Types.Devices
{
    /// <summary>
    /// Base class for all device response messages. To keep
    /// common responses to a single definintion, we use
    /// generics (type <b>T</b>) for the actual response data.
    /// </summary>
    internal abstract class DeviceResponse<T> : DeviceMethodBase, IResponseData
    {
        public DeviceResponse() : base()
        {
        }

        /// <summary>
        /// Returns the Response type message (constant).
        /// </summary>
        [Browsable(false)]
        public override CalrivoFIMessageType MessageType
        {
            get { return CalrivoFIMessageType.Response; }
        }

        /// <summary>
        /// Unpacks one T from the reader's current position and leaves the reader just past it;
        /// Globals.UnPack fills the out value, so what comes back depends on it for short or
        /// malformed data.
        /// </summary>
        public static T UnPack(BinaryReader reader)
        {
            T typedObject;
            Globals.UnPack(reader, out typedObject);
            return typedObject;
        }
    }
}
