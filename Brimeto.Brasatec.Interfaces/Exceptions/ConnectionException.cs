using System;

namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// The connection failed.
    /// </summary>
    public class ConnectionException : BrasatecException
    {
        public ConnectionException() : base("The connection failed.") { }

        public ConnectionException(string message) : base(message) { }

        public ConnectionException(string message, Exception innerException) : base(message, innerException) { }
    }
}
