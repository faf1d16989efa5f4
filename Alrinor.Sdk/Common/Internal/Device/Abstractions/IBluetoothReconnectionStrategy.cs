namespace Alrinor.Sdk.Common.Internal.Device.Abstractions
{
    using System;
    using System.Threading.Tasks;
    using NativeWrappers.Abstractions;

    /// <summary>
    /// How a Bluetooth device model is connected again after the connection was lost.
    /// </summary>
    internal interface IBluetoothReconnectionStrategy : IDisposable
    {
        Task Reconnect(IBluetoothLEDevice device, TimeSpan delay = default(TimeSpan));
    }
}
