using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    /// <summary>
    /// This class is used by CoordinateInstrument to represent an observation of the instrument's position.
    /// Since the instrument expects access to its properties via casting, this class is derived from its interface.
    /// </summary>
    public class CoordinateObservation : ICoordinateObservation
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="CoordinateObservation" /> class.
        /// </summary>
        /// <param name="coordinates">The coordinates.</param>
        public CoordinateObservation(Coordinates coordinates)
        {
            Coordinates = coordinates;
        }

        /// <inheritdoc />
        public virtual ObservationType ObservationType
        {
            // This property is virtual so a subclass can report another observation type while
            // keeping Coordinates.
            get { return ObservationType.Coordinate; }
        }

        /// <inheritdoc />
        public Coordinates Coordinates { get; private set; }
    }
}
