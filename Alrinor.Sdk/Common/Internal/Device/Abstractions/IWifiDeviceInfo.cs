namespace Alrinor.Sdk.Common.Internal.Device.Abstractions
{
    using Public;
    using Public.Device;

    /// <summary>
    /// A device reached over WiFi at an IP address.
    /// </summary>
    internal interface IWifiDeviceInfo : IDeviceInfo, IAsyncDisposable
    {
        string Ip { get; }
    }
}
