namespace Alrinor.Sdk.Common.Public.Device
{
    using System.Runtime.InteropServices;
    using Communication.Commands;

    /// <summary>
    /// A DISTO device connected over WiFi.
    /// </summary>
    [ComVisible(true)]
    public interface IWifiDevice : IDevice<IWifiCommands>
    {
    }
}
