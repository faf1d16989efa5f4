using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// The instrument is not configured.
    /// </summary>
    public class InstrumentConfigurationMissingException : BrasatecException
    {
        public InstrumentConfigurationMissingException() : base("The instrument is not configured.") { }

        public InstrumentConfigurationMissingException(string message) : base(message) { }

        public InstrumentConfigurationMissingException(string message, Exception innerException) : base(message, innerException) { }
    }
}
