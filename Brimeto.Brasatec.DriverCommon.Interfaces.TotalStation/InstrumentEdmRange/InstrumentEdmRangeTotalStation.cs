using Brimeto.Brasatec.Interfaces.TotalStation.InstrumentEdmRange;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentEdmRange
{
    /// <summary>
    /// Represents EDM range for a Total Station.
    /// </summary>
    public class InstrumentEdmRangeTotalStation : IInstrumentEdmRangeTotalStation
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="InstrumentEdmRangeTotalStation"/> class.
        /// </summary>
        /// <param name="edmRangeMinimum">The edm range minimum.</param>
        /// <param name="edmRangeMaximum">The edm range maximum.</param>
        public InstrumentEdmRangeTotalStation(double edmRangeMinimum, double edmRangeMaximum)
        {
            // Both values are stored exactly as given. Nothing checks that the minimum is below
            // the maximum or that either is positive. The setters are private, so the range cannot
            // change after construction.
            EdmRangeMinimum = edmRangeMinimum;
            EdmRangeMaximum = edmRangeMaximum;
        }

        /// <summary>
        /// Gets the minimum EDM measurement rangebefore attenuation loss is too much to make reliable measurement - meters.
        /// </summary>
        /// <value>
        /// The edm range min.
        /// </value>
        public double EdmRangeMinimum { get; private set; }

        /// <summary>
        /// Gets the maximum measurement range of the instrument - meters.
        /// </summary>
        /// <value>
        /// The edm range max.
        /// </value>
        public double EdmRangeMaximum { get; private set; }
    }
}
