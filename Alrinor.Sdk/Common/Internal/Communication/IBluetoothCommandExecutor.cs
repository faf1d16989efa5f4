namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System;
    using System.Threading.Tasks;

    /// <summary>
    /// Writes commands to a Bluetooth LE characteristic.
    /// </summary>
    internal interface IBluetoothCommandExecutor : IDisposable
    {
        Task SendCommand(string commandName, byte[] payload, TimeSpan timeout, string characteristicId);
    }
}
