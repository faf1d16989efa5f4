using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Enums;
using Alrinor.Sdk.Common.Public.Exceptions.Bluetooth;

namespace Alrinor.Sdk.Common.Public.Exceptions.Wifi
{
    /// <summary>
    /// Connecting to a WiFi device failed.
    /// </summary>
    [ComVisible(true)]
    public class WifiConnectionException : ConnectionException
    {
        public WifiConnectionException(ConnectionError connectionError, string additionalParameter = "") : base(BluetoothConnectionException.GetMessage(connectionError, additionalParameter))
        {
            ConnectionError = connectionError;
        }

        public WifiConnectionException(string message) : base(message)
        {
        }
    }
}
