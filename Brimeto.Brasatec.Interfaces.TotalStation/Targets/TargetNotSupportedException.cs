namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    /// <summary>
    /// Raised when the current target does not support a certain action.
    /// </summary>
    public class TargetNotSupportedException : BrasatecException
    {

        /// <summary>
        ///     Initializes a new instance of the <see cref="TargetNotSupportedException"/> class 
        ///     with a message saying that the target does not support the desired action.
        /// </summary>

        public TargetNotSupportedException() : this("Target does not support the desired action.") { }

        /// <summary>
        ///     Initializes a new instance of the <see cref="TargetNotSupportedException"/> class with a specified message which describes the exception.
        /// </summary>
        /// <param name="message">The message should describe the exception in detail.</param>
        public TargetNotSupportedException(string message) : base(message) { }

    }
}
