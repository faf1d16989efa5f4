/*
 * Marks this class as a GNSS proxy driver whose metadata is DriverInformation; the license and a
 * fixed identifier string go to ProxyGnssDriver, and the class overrides only the mivimextion
 * factory.
 */
using DriverMetadata;
using Brimeto.Brasatec.DriverProxy.Gnss.Windows.Bridge;

namespace Brimeto.Brasatec.Driver.CarpoBased.Driver.SP80.Windows
{
    [SensorDriverAttribute(typeof(DriverInformation))]
    public class SP80Driver : ProxyGnssDriver
    {
        /// <summary>
        /// Private, so only code inside this class or reflection can create it; both arguments go
        /// to the base unchanged.
        /// </summary>
        private SP80Driver(IApplicationLicense license)
            : base(license, "Brimeto.Brasatec.Driver.CarpoBased.Driver.SP80") { }

        #region IGnssDriver Members

        /// <summary>
        /// Returning null means this driver offers no coordinate mivimextion.
        /// </summary>
        public override Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.IMivimextionFactory MivimextionFactory
        {
            get { return null; }
        }

        #endregion
    }
}
