namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    /// <summary>
    ///     The exception that is thrown when the laser pointer is switched off, but has to be switched on for the actual operation.
    /// </summary>
    public class NoLaserPointerException : TargetNotSupportedException
    {
        /// <summary>
        ///     Initializes a new <see cref="NoLaserPointerException"/>.
        /// </summary>
        public NoLaserPointerException() : base("Laser pointer must be enabled.")
        {
        }
    }
}
