namespace Alrinor.Sdk.Common.Internal.Discovery.Abstractions
{
    using System;
    using System.Collections.Generic;
    using System.Net;
    using System.Threading;
    using System.Threading.Tasks;

    /// <summary>
    /// The wireless networks and addresses that WiFi devices are found and reached on.
    /// </summary>
    internal interface INetworkProvider : IDisposable
    {
        Task<bool> IsIpAvailable(string ipAddress);

        Task<bool> IsIpAvailable(IPAddress ip);

        bool IsSsidAvailable(string ssid);

        bool IsConnectedToSsid(string ssid);

        Task<IEnumerable<string>> GetAvailableSsids(CancellationToken ct);

        void BroadcastPackets(Action<byte[]> dataReceived, byte[] message, CancellationToken ct);
    }
}
