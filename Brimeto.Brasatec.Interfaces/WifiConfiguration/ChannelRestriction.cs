namespace Brimeto.Brasatec.Interfaces.WifiConfiguration
{
    /// <summary>
    /// A restriction that applies to a Wi-Fi channel.
    /// </summary>
    public enum ChannelRestriction
    {
    }
}
