/*
 * Creates the message handler for each transport. Each call wires the caller's data and error
 * callbacks into a new handler. Bluetooth data arrives as a raw response, and Wi-Fi data arrives
 * as a raw response paired with a string. Both transports report errors through Action<bool,
 * Exception>.
 */
using NLog;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Core.Communication.Bluetooth;
using Alrinor.Sdk.Core.Communication.Wifi;
using System;

namespace Alrinor.Sdk.Core.Factories
{
    internal class MessageHandlerFactory : IMessageHandlerFactory
    {
        public IMessageHandler<BluetoothMessage> CreateBluetooth(Action<BluetoothRawResponse> onDataReceived, Action<bool, Exception> onError)
        {
            IMessageHandler<BluetoothMessage> result =
                new BluetoothMessageHandler(onDataReceived, onError);
            return result;
        }

        public IMessageHandler<WifiMessage> CreateWifi(Action<WifiRawResponse, string> onDataReceived,
            Action<bool, Exception> onError)
        {
            IMessageHandler<WifiMessage> result =
                new WifiMessageHandler(onDataReceived, onError);
            return result;
        }
    }
}
