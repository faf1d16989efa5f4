using System;
using Brimeto.Brasatec.Interfaces.Power;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Power
{
    /// <summary>
    /// Represents the power supply external to the device.
    /// </summary>
    public class ExternalPower : IExternalPower
    {
        #region IPowerSource Members

        private string _name;

        /// <summary>
        /// Gets the name of the power source.
        /// </summary>
        /// <value>The name of the power source.</value>
        /// <remarks>
        /// The name of the power source can be fixed or variable.
        /// </remarks>
        public string Name 
        {
            get { return _name; }
            // Unlike the constructor, this public setter does not reject null or empty names. Only
            // construction enforces a non-empty name.
            set { _name = value; }
        } 

        /// <summary>
        /// Gets the <see cref="PowerSourceType"/> of the power source.
        /// </summary>
        /// <value>The <see cref="PowerSourceType"/> of the power source.</value>
        /// <remarks>
        /// The <see cref="PowerSourceType"/> of this power source is fixed.
        /// </remarks>
        public PowerSourceType PowerSourceType
        {
            // The type is constant, so every instance reports External, whatever name it was
            // given.
            get { return PowerSourceType.External; }
        }
        #endregion

        #region IExternalPower Members

        private ExternalPowerState _state;

        /// <summary>
        /// Gets or sets the <see cref="ExternalPowerState"/> of the external power source.
        /// </summary>
        /// <value>The <see cref="ExternalPowerState"/> of the external power source.</value>
        /// <remarks>
        /// This property must return the current state.
        /// </remarks>
        public ExternalPowerState State
        {
            get { return _state; }
            set { _state = value; }
        }

        #endregion

        /// <summary>
        /// Initializes a power source instance.
        /// </summary>
        /// <param name="name">The name of the power source.</param>
        /// <param name="state">The <see cref="ExternalPowerState"/> of the power source.</param>
        /// <exception cref="ArgumentNullException">If name is null.</exception>
        /// <exception cref="ArgumentException">If name is empty.</exception>
        public ExternalPower(string name, ExternalPowerState state)
        {
            // Same rule as the battery base: null throws ArgumentNullException and "" throws
            // ArgumentException, before any state is stored.
            if(null == name)
            {
                throw new ArgumentNullException("name");
            }
            if(name == string.Empty)
            {
                throw new ArgumentException("Name must not be empty.", "name");
            }

            Name = name;
            State = state;
        }
    }
}
