namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System;

    /// <summary>
    /// Watches whether a WiFi device stays reachable.
    /// </summary>
    internal interface ITcpConnectionWatcher : IDisposable
    {
        event EventHandler<WifiConnectionStateChangedArgs> ConnectionStateChanged;

        void StartWatching();
    }
}
