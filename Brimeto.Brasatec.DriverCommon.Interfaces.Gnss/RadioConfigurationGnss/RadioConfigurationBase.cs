using Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.RadioConfigurationGnss
{
    /// <summary>
    /// This class implements the common behaviour of all radio configuration.
    /// </summary>
    public abstract class RadioConfigurationBase : IRadioConfigurationGnss
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="RadioConfigurationBase"/> class
        /// </summary>
        /// <param name="type">
        /// The radio protocol type.
        /// </param>
        protected RadioConfigurationBase(RadioProtocolType type)
        {
            // Type is set only here and has a private setter, so a derived class fixes its
            // protocol through this constructor argument and it never changes afterwards.
            Type = type;
        }

        /// <summary>
        /// Gets the radio protocol type.
        /// </summary>
        /// <value>
        /// The radio protocol type.
        /// </value>
        public RadioProtocolType Type { get; private set; }
    }
}
