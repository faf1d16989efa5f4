namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    /// <summary>
    ///     The exception that is thrown when the laser pointer is switched on.
    /// </summary>
    public class LaserPointerException : TargetNotSupportedException
    {
        /// <summary>
        ///     Initializes a new <see cref="LaserPointerException"/>.
        /// </summary>
        public LaserPointerException() : base("Laser pointer has to be disabled.")
        {
        }
    }
}
