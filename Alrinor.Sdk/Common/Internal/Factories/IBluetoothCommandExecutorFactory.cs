/*
 * Declares a factory that builds an IBluetoothCommandExecutor from string-keyed characteristics of
 * any value type and a Bluetooth message handler.
 */
namespace Alrinor.Sdk.Common.Internal.Factories
{
    using System.Collections.Generic;
    using Communication;
    using Communication.Response;
#pragma warning disable 1591

    internal interface IBluetoothCommandExecutorFactory
    {
        IBluetoothCommandExecutor Create<T>(IDictionary<string, T> characteristics, IMessageHandler<BluetoothMessage> messageHandler);
    }
}
