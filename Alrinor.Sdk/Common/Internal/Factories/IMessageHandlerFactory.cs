/*
 * Declares a factory for transport-specific message handlers, each wired to a data callback and an
 * error callback taking a flag and an exception.
 */
namespace Alrinor.Sdk.Common.Internal.Factories
{
    using System;
    using Communication;
    using Communication.Response;
    using Communication.Response.RawResponse;
#pragma warning disable 1591

    internal interface IMessageHandlerFactory
    {
        IMessageHandler<BluetoothMessage> CreateBluetooth(
            Action<BluetoothRawResponse> onDataReceived, 
            Action<bool, Exception> onError);

        /// <summary>
        /// The Wi-Fi data callback also receives a string alongside the raw response, which the
        /// Bluetooth callback does not.
        /// </summary>
        IMessageHandler<WifiMessage> CreateWifi(
            Action<WifiRawResponse, string> onDataReceived, 
            Action<bool, Exception> onError);
    }
}
