namespace Alrinor.Sdk.Common.Internal.Device.Abstractions
{
    using System.Threading.Tasks;

    /// <summary>
    /// Checks that a WiFi device can be reached before connecting to it.
    /// </summary>
    internal interface IWifiConnectionVerifier
    {
        Task VerifyBeforeConnecting(IWifiDeviceInfo deviceInfo);
    }
}
