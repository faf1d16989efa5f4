using System;

namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// The sensor is already connected.
    /// </summary>
    public class AlreadyConnectedException : BrasatecException
    {
        public AlreadyConnectedException() : base("The sensor is already connected.") { }

        public AlreadyConnectedException(string message) : base(message) { }

        public AlreadyConnectedException(string message, Exception innerException) : base(message, innerException) { }
    }
}
