using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// The operation is not supported.
    /// </summary>
    public class OperationNotSupportedException : BrasatecException
    {
        public OperationNotSupportedException() : base("The operation is not supported.") { }

        public OperationNotSupportedException(string message) : base(message) { }

        public OperationNotSupportedException(string message, Exception innerException) : base(message, innerException) { }
    }
}
