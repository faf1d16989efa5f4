using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Link parameter for internal rover internet settings
    /// </summary>
    public class LinkParameterInternalInternetSettings : ILinkParameterInternalInternetSettings
    {
        /// <summary>
        /// These values are stored as given, with no checks or trimming; null means no value was
        /// set.
        /// </summary>
        private string _pin;
        private string _apn;
        private string _user;
        private string _password;

        /// <summary>
        /// PIN
        /// </summary>
        /// <remarks>
        /// If the SIM card is not yet unlocked, assign the PIN in this property to unlock the SIM.
        /// </remarks>
        public virtual string Pin { get => _pin; set => _pin = value; }

        /// <summary>
        /// APN
        /// </summary>
        public virtual string APN { get => _apn; set => _apn = value; }

        /// <summary>
        /// User ID
        /// </summary>
        public virtual string User { get => _user; set => _user = value; }

        /// <summary>
        /// Password
        /// </summary>
        public virtual string Password { get => _password; set => _password = value; }

        /// <summary>
        /// Gets the type.
        /// </summary>
        /// <value>The type.</value>
        public LinkParameterType Type => LinkParameterType.INTERNALROVERINTERNETSETTINGS;
    }
}
