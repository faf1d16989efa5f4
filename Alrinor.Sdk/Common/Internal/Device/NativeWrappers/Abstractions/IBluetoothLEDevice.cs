namespace Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions
{
    using System;
    using System.Collections.Generic;
    using System.Threading;
    using System.Threading.Tasks;
    using Enums;
    using EventArgs;

    /// <summary>
    /// A connected Bluetooth LE device with the characteristics of its services.
    /// </summary>
    internal interface IBluetoothLEDevice : IDisposable
    {
        event EventHandler<ConnectionStateChangedEventArgs> ConnectionStatusChanged;

        BluetoothConnectionStatus ConnectionStatus { get; }

        ulong BluetoothAddress { get; }

        int BluetoothAddressType { get; }

        string ModelName { get; }

        IGattDeviceService DistoService { get; }

        IDictionary<string, IGattCharacteristic> Characteristics { get; }

        Task<IReadOnlyDictionary<string, byte[]>> ReadAllCharacteristics(TimeSpan timeout, CancellationToken ct);

        Task<byte[]> ReadSpecificCharacteristic(string characteristicName);

        Task<bool> Pair();

        Task<bool> Unpair();
    }
}
