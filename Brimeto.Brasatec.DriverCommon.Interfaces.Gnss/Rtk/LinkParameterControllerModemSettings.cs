using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Link parameter for controller modem
    /// </summary>
    public class LinkParameterControllerModemSettings : ILinkParameterControllerModemSettings
    {
        private int _port;
        private string _pin;

        /// <summary>
        /// Initializes a new instance of the <see cref="LinkParameterControllerModemSettings"/> class.
        /// </summary>
        public LinkParameterControllerModemSettings()
        {
            // A new instance starts on port 1, not 0; callers that never set Port use this value.
            _port = 1;
        }

        /// <summary>
        /// Gets the type.
        /// </summary>
        /// <value>The type.</value>
        public LinkParameterType Type => LinkParameterType.CONTROLLERMODEM;

        /// <summary>
        /// Port number of the modem.
        /// </summary>
        public int Port
        {
            get => _port;

            set => _port = value;
        }

        /// <summary>
        /// PIN
        /// </summary>
        /// <remarks>If the SIM card is not yet unlocked, assign the PIN in this property to unlock the SIM.</remarks>
        public string Pin
        {
            get => _pin;

            set => _pin = value;
        }
    }
}
