using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// The operation timed out.
    /// </summary>
    public class OperationTimeoutException : BrasatecException
    {
        public OperationTimeoutException() : base("The operation timed out.") { }

        public OperationTimeoutException(string message) : base(message) { }

        public OperationTimeoutException(string message, Exception innerException) : base(message, innerException) { }
    }
}
