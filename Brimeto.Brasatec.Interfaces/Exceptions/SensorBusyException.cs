using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// The sensor is busy with another operation.
    /// </summary>
    public class SensorBusyException : BrasatecException
    {
        public SensorBusyException() : base("The sensor is busy with another operation.") { }

        public SensorBusyException(string message) : base(message) { }

        public SensorBusyException(string message, Exception innerException) : base(message, innerException) { }
    }
}
