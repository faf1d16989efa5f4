namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System;
    using System.Threading.Tasks;

    /// <summary>
    /// Listens to the notifying characteristics of a Bluetooth LE device.
    /// </summary>
    internal interface IBluetoothMessagesListener : IDisposable
    {
        Task StartListening();

        Task StopListening();
    }
}
