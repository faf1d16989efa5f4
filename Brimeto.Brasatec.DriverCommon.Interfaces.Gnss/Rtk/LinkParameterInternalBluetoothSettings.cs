using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    /// <summary>
    /// Link parameter for internal bluetooth settings
    /// </summary>
    public class LinkParameterInternalBluetoothSettings : ILinkParameterInternalBluetoothSettings
    {
        /// <summary>
        /// Gets the link parameter type.
        /// </summary>
        /// <value>The type.</value>
        public LinkParameterType Type => LinkParameterType.INTERNALBLUETOOTHSETTINGS;
    }
}
