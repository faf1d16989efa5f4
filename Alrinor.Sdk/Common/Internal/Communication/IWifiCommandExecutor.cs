namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System;
    using System.Threading;
    using System.Threading.Tasks;

    /// <summary>
    /// Writes commands to the TCP stream of a WiFi device.
    /// </summary>
    internal interface IWifiCommandExecutor : IDisposable
    {
        Task Send(string commandName, byte[] data, TimeSpan timeout, CancellationToken ct);
    }
}
