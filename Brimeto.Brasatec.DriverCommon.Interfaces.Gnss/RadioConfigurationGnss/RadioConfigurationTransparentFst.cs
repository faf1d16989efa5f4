using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.RadioConfigurationGnss
{
    /// <summary>
    /// This class defines the TransparentFST radio configuration.
    /// Since the sensor expects access to its properties via casting and requires the radio protocol type, this class is derived from RadioConfigurationPacificCrest.
    /// </summary>
    public class RadioConfigurationTransparentFst : RadioConfigurationPacificCrest, IRadioConfigurationTransparentFST
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="RadioConfigurationTransparentFst"/> class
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
        public RadioConfigurationTransparentFst(
            IEnumerable<int> supportedSpeedRates, 
            int speed, 
            IEnumerable<double> supportedOutputPower, 
            double outputPower, 
            IEnumerable<RadioSensitivityMode> supportedSensitivityModes, 
            RadioSensitivityMode sensitivity, 
            bool scramblerOn, 
            bool errorCorrectionOn)
            : base(
                supportedSpeedRates,
                speed,
                supportedOutputPower,
                outputPower,
                supportedSensitivityModes,
                sensitivity,
                scramblerOn,
                errorCorrectionOn,
                RadioProtocolType.TransparentFst)
        {
        }
    }
}
