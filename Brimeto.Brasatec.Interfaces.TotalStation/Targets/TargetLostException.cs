namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    /// <summary>
    ///     Raised when the target was lost, e.g while tracking.
    /// </summary>
    public class TargetLostException : BrasatecException
    {
        /// <summary>
        ///     Initializes a new <see cref="TargetLostException"/>.
        /// </summary>
        public TargetLostException(string message) : base(message)
        {
        }
    }
}
