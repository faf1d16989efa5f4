namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    /// <summary>
    ///     The exception that is thrown when a measurement should be performed in the wrong working mode.
    /// </summary>
    public class WorkingModeException : TargetNotSupportedException
    {
        /// <summary>
        ///     Initializes a new <see cref="WorkingModeException"/>.
        /// </summary>
        public WorkingModeException() : base("Operation is not allowed in current working mode.")
        {
        }
    }
}
