using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.RadioConfigurationGnss
{
    /// <summary>
    /// This class defines the TrimMark3 radio configuration.
    /// Since the sensor expects access to its properties via casting and requires the radio protocol type, this class is derived from RadioConfigurationBrimeto.
    /// </summary>
    public class RadioConfigurationTrimMark3 : RadioConfigurationBrimeto, IRadioConfigurationTrimMark3
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="RadioConfigurationTrimMark3"/> class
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
        public RadioConfigurationTrimMark3(
            IEnumerable<int> supportedSpeedRates, 
            int speed, 
            IEnumerable<double> supportedOutputPower, 
            double outputPower)
            : base(
                supportedSpeedRates,
                speed,
                supportedOutputPower,
                outputPower,
                RadioProtocolType.TrimMark3)
        {
        }
    }
}
