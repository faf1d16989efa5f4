using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.RadioConfigurationGnss
{
    /// <summary>
    /// This class defines the PacificCrest radio configuration.
    /// Since the sensor expects access to its properties via casting and requires the radio protocol type, this class is derived from RadioConfigurationBrimeto.
    /// </summary>
    public class RadioConfigurationPacificCrest : RadioConfigurationBrimeto, IRadioConfigurationPacificCrest, IRadioConfigurationSensitivity
    {
        private readonly IEnumerable<RadioSensitivityMode> _supportedSensitivityModes;
        private RadioSensitivityMode _sensitivity;
        private bool _scramblerOn;
        private bool _errorCorrectionOn;

        /// <summary>
        /// Initializes a new instance of the <see cref="RadioConfigurationPacificCrest"/> class
        /// </summary>
        /// <param name="supportedSpeedRates">
        /// The supported speed rates.
        /// </param>
        /// <param name="speed">
        /// The speed.
        /// </param>
        /// <param name="supportedOutputPower">
        /// The supported output power.
        /// </param>
        /// <param name="outputPower">
        /// The output power.
        /// </param>
        /// <param name="supportedSensitivityModes">
        /// The supported sensitivity modes.
        /// </param>
        /// <param name="sensitivity">
        /// The sensitivity.
        /// </param>
        /// <param name="scramblerOn">
        /// A value indicating whether the scrambler is on.
        /// </param>
        /// <param name="errorCorrectionOn">
        /// A value indicating whether the error correction is on.
        /// </param>
        public RadioConfigurationPacificCrest(
            IEnumerable<int> supportedSpeedRates,
            int speed,
            IEnumerable<double> supportedOutputPower,
            double outputPower,
            IEnumerable<RadioSensitivityMode> supportedSensitivityModes,
            RadioSensitivityMode sensitivity,
            bool scramblerOn,
            bool errorCorrectionOn)
            : this(supportedSpeedRates, speed, supportedOutputPower, outputPower, supportedSensitivityModes, sensitivity, scramblerOn, errorCorrectionOn, RadioProtocolType.PacificCrest)
        {
        }

        /// <summary>
        /// This internal constructor lets derived configurations reuse the sensitivity, scrambler
        /// and error correction fields while passing their own protocol type. The public
        /// constructor always passes PacificCrest.
        /// </summary>
        internal RadioConfigurationPacificCrest(
            IEnumerable<int> supportedSpeedRates,
            int speed,
            IEnumerable<double> supportedOutputPower,
            double outputPower,
            IEnumerable<RadioSensitivityMode> supportedSensitivityModes,
            RadioSensitivityMode sensitivity,
            bool scramblerOn,
            bool errorCorrectionOn,
            RadioProtocolType type)
            : base(supportedSpeedRates, speed, supportedOutputPower, outputPower, type)
        {
            // The sequence is stored as given and enumerated again on each IsSupported call, so a
            // lazy or changing sequence can give different answers over time. A null sequence
            // makes IsSupported throw ArgumentNullException.
            _supportedSensitivityModes = supportedSensitivityModes;
            // Sensitivity, ScramblerOn and ErrorCorrectionOn are stored without checks. A
            // sensitivity outside the supported modes is accepted.
            Sensitivity = sensitivity;
            ScramblerOn = scramblerOn;
            ErrorCorrectionOn = errorCorrectionOn;
        }

        /// <inheritdoc/>
        public IEnumerable<RadioSensitivityMode> ListSupportedSensitivityModes()
        {
            return _supportedSensitivityModes;
        }

        /// <inheritdoc/>
        public bool IsSupported(RadioSensitivityMode sensitivity)
        {
            // Contains uses the default equality of the enum, so only an exact member value
            // matches.
            return _supportedSensitivityModes.Contains(sensitivity);
        }

        /// <inheritdoc />
        public RadioSensitivityMode Sensitivity
        {
            get { return _sensitivity; }

            set { _sensitivity = value; }
        }

        /// <inheritdoc />
        public bool ScramblerOn
        {
            get { return _scramblerOn; }

            set { _scramblerOn = value; }
        }

        /// <inheritdoc />
        public bool ErrorCorrectionOn
        {
            get { return _errorCorrectionOn; }

            set { _errorCorrectionOn = value; }
        }
    }
}
