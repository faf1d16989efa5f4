/*
 * Declares a factory that builds an IBluetoothMessagesListener from string-keyed characteristics,
 * an error callback taking a flag and an exception, and a Bluetooth message handler.
 */
namespace Alrinor.Sdk.Common.Internal.Factories
{
    using System;
    using System.Collections.Generic;
    using Communication;
    using Communication.Response;
#pragma warning disable 1591

    internal interface IBluetoothMessagesListenerFactory
    {
        IBluetoothMessagesListener Create<T>(IDictionary<string, T> characteristics, Action<bool, Exception> onError, IMessageHandler<BluetoothMessage> messageHandler);
    }
}
