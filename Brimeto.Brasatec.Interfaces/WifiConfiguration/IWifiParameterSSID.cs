using System;

namespace Brimeto.Brasatec.Interfaces.WifiConfiguration
{
    public interface IWifiParameterSSID : IWifiParameter
    {
        string SSID { get; set; }
    }
}
