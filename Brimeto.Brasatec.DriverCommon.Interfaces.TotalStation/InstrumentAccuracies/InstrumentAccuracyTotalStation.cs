using Brimeto.Brasatec.Interfaces.TotalStation.InstrumentAccuracies;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentAccuracies
{
    /// <summary>
    /// Immutable holder built once per instrument. Arguments are positional doubles, so passing
    /// them in the wrong order still compiles and silently swaps the meaning.
    /// </summary>
    public class InstrumentAccuracyTotalStation : IInstrumentAccuracyTotalStation
    {
        public InstrumentAccuracyTotalStation(
            double horizontalAngleAccuracy,
            double verticalAngleAccuracy,
            double edmAccuracyConstant,
            double edmAccuracyScaleFactor)
        {
            HorizontalAngleAccuracy = horizontalAngleAccuracy;
            VerticalAngleAccuracy = verticalAngleAccuracy;
            // The constructor parameter edmAccuracyConstant is stored as
            // EDMAccuracyAdditionConstant. Keep the two names in step when renaming either one.
            EDMAccuracyAdditionConstant = edmAccuracyConstant;
            EDMAccuracyScaleFactor = edmAccuracyScaleFactor;
        }

        /// <summary>
        /// Gets horizontal angle accuracy (radians).
        /// </summary>
        /// <value>
        /// The horizontal angle accuracy.
        /// </value>
        public double HorizontalAngleAccuracy { get; private set; }

        /// <summary>
        /// Gets vertical angle accuracy (radians).
        /// </summary>
        /// <value>
        /// The vertical angle accuracy.
        /// </value>
        public double VerticalAngleAccuracy { get; private set; }

        /// <summary>
        /// Gets EDM accuracy addition constant.
        /// </summary>
        /// <value>
        /// The edm accuracy addition constant.
        /// </value>
        public double EDMAccuracyAdditionConstant { get; private set; }

        /// <summary>
        /// Gets EDM accuracy scale factor.
        /// </summary>
        /// <value>
        /// The edm accuracy scale factor.
        /// </value>
        public double EDMAccuracyScaleFactor { get; private set; }
    }
}
