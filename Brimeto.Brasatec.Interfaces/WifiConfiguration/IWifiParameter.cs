namespace Brimeto.Brasatec.Interfaces.WifiConfiguration
{
    public interface IWifiParameter
    {
        WifiParameterType Type { get; }
    }
}
