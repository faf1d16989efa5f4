using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    /// <summary>
    /// This class is used by IBrasatecRtkPositioning to represent the time since the last differential correction was received.
    /// Since the instrument expects access to its properties via casting, this class is derived from its interface.
    /// </summary>
    public class CorrectionAgeObservation : ICorrectionAgeObservation
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="CorrectionAgeObservation" /> class.
        /// </summary>
        /// <param name="age">The age.</param>
        public CorrectionAgeObservation(System.TimeSpan age)
        {
            // Age is stored as given. Zero and negative spans are not rejected.
            Age = age;
        }

        /// <inheritdoc />
        public System.TimeSpan Age { get; private set; }

        /// <inheritdoc />
        public ObservationType ObservationType
        {
            get { return ObservationType.CorrectionAge; }
        }
    }
}
