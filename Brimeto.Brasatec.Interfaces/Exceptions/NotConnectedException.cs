using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// The sensor is not connected.
    /// </summary>
    public class NotConnectedException : BrasatecException
    {
        public NotConnectedException() : base("The sensor is not connected.") { }

        public NotConnectedException(string message) : base(message) { }

        public NotConnectedException(string message, Exception innerException) : base(message, innerException) { }
    }
}
