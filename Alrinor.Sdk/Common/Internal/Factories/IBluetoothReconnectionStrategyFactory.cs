namespace Alrinor.Sdk.Common.Internal.Factories
{
    using Communication;
    using Device.Abstractions;

    /// <summary>
    /// Interface for BluetoothReconnectionStrategy factory.
    /// </summary>
    internal interface IBluetoothReconnectionStrategyFactory
    {
        /// <summary>
        /// Creates instance of <see cref="IBluetoothReconnectionStrategy"/>.
        /// </summary>
        /// <param name="deviceChannel">A device channel.</param>
        /// <returns>New instance of <see cref="IBluetoothReconnectionStrategy"/>.</returns>
        IBluetoothReconnectionStrategy Create(IDeviceChannel deviceChannel, string modelName);
    }
}
