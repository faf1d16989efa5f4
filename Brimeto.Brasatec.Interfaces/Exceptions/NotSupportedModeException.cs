using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// The sensor is not in a mode that supports the operation.
    /// </summary>
    public class NotSupportedModeException : BrasatecException
    {
        public NotSupportedModeException() : base("The sensor is not in a mode that supports the operation.") { }

        public NotSupportedModeException(string message) : base(message) { }

        public NotSupportedModeException(string message, Exception innerException) : base(message, innerException) { }
    }
}
