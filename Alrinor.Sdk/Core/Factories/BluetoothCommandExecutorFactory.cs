/*
 * Creates a BluetoothCommandExecutor over a device's GATT characteristics and the message handler
 * it is given.
 */
using System.Collections.Generic;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Core.Communication.Bluetooth;

namespace Alrinor.Sdk.Core.Factories
{
    /// <summary>
    /// BluetoothCommandExecutor factory
    /// </summary>
    internal class BluetoothCommandExecutorFactory : IBluetoothCommandExecutorFactory
    {
        public IBluetoothCommandExecutor Create<T>(IDictionary<string, T> characteristics,
                                                             IMessageHandler<BluetoothMessage> messageHandler)
        {
            // The method is generic, but it only works when the dictionary object implements
            // IDictionary<string, IGattCharacteristic>. That interface is invariant, so a
            // dictionary typed with any other T makes this cast throw. The handler must also be an
            // ITransmissionHandler.
            var charactr = (IDictionary<string, IGattCharacteristic>)characteristics;
            var exec = new BluetoothCommandExecutor(charactr, (ITransmissionHandler)messageHandler);
            return exec;
        }
    }
}
