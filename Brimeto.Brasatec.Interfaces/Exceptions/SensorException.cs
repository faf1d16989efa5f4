using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// The sensor reported an error.
    /// </summary>
    public class SensorException : BrasatecException
    {
        public SensorException() : base("The sensor reported an error.") { }

        public SensorException(string message) : base(message) { }

        public SensorException(string message, Exception innerException) : base(message, innerException) { }
    }
}
