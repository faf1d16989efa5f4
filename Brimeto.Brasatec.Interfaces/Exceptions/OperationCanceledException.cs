using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// The operation was canceled.
    /// </summary>
    public class OperationCanceledException : BrasatecException
    {
        public OperationCanceledException() : base("The operation was canceled.") { }

        public OperationCanceledException(string message) : base(message) { }

        public OperationCanceledException(string message, Exception innerException) : base(message, innerException) { }
    }
}
