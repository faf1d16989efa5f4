using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.StatusLight;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.StatusLight
{
    /// <summary>
    /// Implementation of <see cref="IStatusLightConfiguration"/>.
    /// </summary>
    public class StatusLightConfiguration : IStatusLightConfiguration
    {
        /// <summary>
        /// Private copy of the states, so later changes to the caller's sequence do not alter what
        /// this Light accepts.
        /// </summary>
        private readonly List<StatusLightState> supportedStates;
        private StatusLightState lightState;
        private int brightness;
        private StatusLightType type;

        /// <summary>
        /// Constructor with all needed parameters.
        /// </summary>
        /// <param name="type">StatusLight type.</param>
        /// <param name="brightness">Brightness in percent [0-100]</param>
        /// <param name="defaultState">Default state of light</param>
        /// <param name="supportedStates">List of supported states</param>
        public StatusLightConfiguration(StatusLightType type, int brightness, StatusLightState defaultState, IEnumerable<StatusLightState> supportedStates)
        {
            // Must come before LightState is assigned, because the LightState setter checks
            // against this list. An empty list makes every state, including the default, throw
            // ArgumentException.
            this.supportedStates = new List<StatusLightState>(supportedStates);
            LightType = type;
            Brightness = brightness;
            LightState = defaultState;
        }

        /// <summary>
        /// Constructor creating a new configuration as copy of an existing one but with new StatusLight type.
        /// </summary>
        /// <param name="newType">StatusLight type</param>
        /// <param name="configuration">Old StatusLight configuration</param>
        public StatusLightConfiguration(IStatusLightConfiguration configuration, StatusLightType newType)
        {
            // The states are copied first for the same reason: the LightState assignment below is
            // checked against them.
            supportedStates = new List<StatusLightState>(configuration.ListSupportedStatusLightStates());
            LightType = newType;
            // The copied state passes the check only because the supported states were copied from
            // the same configuration.
            LightState = configuration.LightState;
            Brightness = configuration.Brightness;
        }

        /// <summary>
        /// Gets the StatusLightType set by the constructor. The type cannot be changed afterwards.
        /// The StatusLight type defines the physical characteristics of the Light e.g. a multicolor RGB LED
        /// or just a normal monochrome LED.
        /// </summary>
        public StatusLightType LightType
        {
            get { return type; }
            // Private, so the type can only be set by the constructors.
            private set { type = value; }
        }

        /// <summary>
        /// Gets the list of supported states of this Light.
        /// </summary>
        /// <returns>List of Supported light states</returns>
        public IEnumerable<StatusLightState> ListSupportedStatusLightStates()
        {
            // Returns the internal list itself, not a copy.
            return supportedStates;
        }

        /// <summary>
        /// Determines if a specific StatusLightState is supported by the Light.
        /// </summary>
        /// <param name="state">State to check for support</param>
        /// <returns>True if state is supported, false otherwise</returns>
        public bool IsSupported(StatusLightState state)
        {
            return supportedStates.Contains(state);
        }

        /// <summary>
        /// Gets and sets the StatusLightState of the Light.
        /// </summary>
        /// <exception cref="ArgumentException">If LightState is not supported by the Light</exception>
        public StatusLightState LightState
        {
            get { return lightState; }
            set
            {
                // Rejects any state not given to the constructor; the stored state stays unchanged
                // when this throws.
                if (!IsSupported(value))
                {
                    throw new ArgumentException("LightState is not supported", "value");
                }
                lightState = value;
            }
        }

        /// <summary>
        /// Gets and sets the Brightness of the Light.
        /// </summary>
        /// <exception cref="ArgumentOutOfRangeException">If Brightness is outside of its valid set [0-100]%</exception>
        public int Brightness
        {
            get { return brightness; }
            set
            {
                if (value < 0 || value > 100)
                {
                    throw new ArgumentOutOfRangeException("value", "Only values between 0 and 100 allowed for Brightness");
                }
                brightness = value;
            }
        }
    }
}
