using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Link parameter for internal modem settings
    /// </summary>
    public class LinkParameterInternalModemSettings : ILinkParameterInternalModemSettings
    {
        /// <summary>
        /// The PIN is stored as given and not checked for format or length.
        /// </summary>
        private string _pin;

        /// <summary>
        /// Gets the link parameter type.
        /// </summary>
        /// <value>The type.</value>
        public LinkParameterType Type => LinkParameterType.INTERNALMODEMSETTINGS;

        /// <summary>
        /// PIN
        /// </summary>
        /// <remarks>
        /// If the internal module has not unloced the SIM card yet, assign the PIN in this property to unlock the SIM.
        /// </remarks>
        public virtual string Pin { get => _pin; set => _pin = value; }
    }
}
