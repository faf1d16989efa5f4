namespace Alrinor.Sdk.Common.Internal.Services
{
    /// <summary>
    /// Builds command payloads for Bluetooth DISTO devices.
    /// </summary>
    internal interface IBluetoothPayloadService : IPayloadService
    {
    }

    /// <summary>
    /// Builds command payloads for WiFi devices.
    /// </summary>
    internal interface IWifiPayloadService : IPayloadService
    {
    }

    /// <summary>
    /// Builds command payloads for Yeti devices.
    /// </summary>
    internal interface IYetiPayloadService : IPayloadService
    {
    }
}
