using System;

namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// Bytes a communicator received: the first Length bytes of Bytes are valid.
    /// </summary>
    public class MessageReceivedArgs : EventArgs
    {
        private readonly byte[] bytes;
        private readonly int length;

        public MessageReceivedArgs(byte[] bytes, int length)
        {
            this.bytes = bytes;
            this.length = length;
        }

        public byte[] Bytes
        {
            get { return bytes; }
        }

        public int Length
        {
            get { return length; }
        }
    }
}
