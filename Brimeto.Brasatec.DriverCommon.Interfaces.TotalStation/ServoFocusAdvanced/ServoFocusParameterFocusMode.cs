using System;
using System.Linq;
using Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServoFocusAdvanced
{
    /// <summary>
    /// IServoFocusAdvanced parameter for setting focus mode.
    /// </summary>
    public class ServoFocusParameterFocusMode : IServoFocusAdvancedParameterFocusMode
    {
        /// <summary>
        /// Backing field for Mode.
        /// </summary>
        private FocusMode _focusMode;

        /// <summary>
        /// Holds supported focus modes.
        /// </summary>
        private readonly System.Collections.Generic.IEnumerable<FocusMode> _supportedFocusModes;

        /// <summary>
        /// Initializes a new instance of the ServoFocusParameterFocusMode class.
        /// </summary>
        /// <param name="supportedFocusModes">Supported focus modes</param>
        /// <param name="focusMode">Focus mode <see cref="Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced.FocusMode"/></param>
        public ServoFocusParameterFocusMode(System.Collections.Generic.IEnumerable<FocusMode> supportedFocusModes, FocusMode focusMode)
        {
            // Set the initial values
            _focusMode = focusMode;
            // The sequence is held by reference and enumerated on each call, so later changes to
            // it change what counts as supported.
            _supportedFocusModes = supportedFocusModes;
        }

        /// <summary>
        ///  Gets or sets IServoFocusAdvanced Focus Mode
        /// </summary>
        public virtual Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced.FocusMode Mode
        {
            get
            {
                return _focusMode;
            }
            set
            {
                // Any mode is stored here; it is not checked against the supported list, so
                // callers should use IsSupported first.
                _focusMode = value;
            }
    }

        /// <summary>
        /// Returns supported focus modes.
        /// </summary>
        /// <returns>Supported focus modes.</returns>
        public System.Collections.Generic.IEnumerable<Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced.FocusMode> ListSupportedFocusModes()
        {
            // Returns the same sequence that was passed in, not a copy.
            return _supportedFocusModes;
        }

        /// <summary>
        /// Checks if focus mode is supported.
        /// </summary>
        /// <param name="focusMode">Value to check for support.</param>
        /// <returns>Support status for focus mode.</returns>
        public bool IsSupported(FocusMode focusMode)
        {
            // Uses LINQ Contains; a null supported list makes this throw ArgumentNullException.
            return ListSupportedFocusModes()
                .Contains(focusMode);
        }

        /// <summary>
        /// Gets IServoFocusAdvanced parameter type.
        /// </summary>
        public Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced.ServoFocusParameterType Type
        {
            // Fixed type, so a consumer can cast by this value to
            // IServoFocusAdvancedParameterFocusMode.
            get { return ServoFocusParameterType.FocusMode; }
        }
    }
}
