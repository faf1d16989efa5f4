namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System;

    internal class WifiConnectionStateChangedArgs : EventArgs
    {
        internal WifiConnectionStateChangedArgs(WifiConnectionState connectionState)
        {
            ConnectionState = connectionState;
        }

        public WifiConnectionState ConnectionState { get; }
    }
}
