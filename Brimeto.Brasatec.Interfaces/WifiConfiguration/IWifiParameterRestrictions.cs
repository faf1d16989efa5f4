using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.WifiConfiguration
{
    public interface IWifiParameterRestrictions : IWifiParameter
    {
        Brimeto.Brasatec.Interfaces.WifiConfiguration.CountryCode CountryCode { get; set; }

        bool IndoorOnly { get; set; }

        bool UseDFS600s { get; set; }

        bool UseDFS60s { get; set; }

        bool IsSupported(Brimeto.Brasatec.Interfaces.WifiConfiguration.CountryCode region);

        IEnumerable<Brimeto.Brasatec.Interfaces.WifiConfiguration.CountryCode> ListSupportedCountryCode();
    }
}
