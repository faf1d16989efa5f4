using Brimeto.Brasatec.Interfaces.TotalStation.Corrections;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentErrors
{
    /// <summary>
    /// Trunnion axis error.
    /// </summary>
    public class TrunnionAxisError : ITrunnionAxisError
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="TrunnionAxisError"/> class.
        /// </summary>
        /// <param name="angle">The angle.</param>
        public TrunnionAxisError(double angle)
        {
            // Unlike the other holders here, Angle has a public setter, so any caller can change
            // it after construction.
            Angle = angle;
        }

        /// <summary>
        /// Gets or sets the angle.
        /// </summary>
        /// <value>The angle.</value>
        public double Angle { get; set; }
    }
}
