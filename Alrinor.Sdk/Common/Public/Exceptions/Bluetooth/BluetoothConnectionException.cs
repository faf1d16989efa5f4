/*
 * Turns a ConnectionError value into a connection exception whose message is built from that
 * value, and stores the value in ConnectionError. The two string constructors pass their message
 * straight to the base class and leave ConnectionError at its default.
 */
using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public.Enums;
using Alrinor.Sdk.Common.Public.Exceptions;

namespace Alrinor.Sdk.Common.Public.Exceptions.Bluetooth
{
    [ComVisible(true)]
    public class BluetoothConnectionException : ConnectionException
    {
        public BluetoothConnectionException(ConnectionError connectionError, string additionalParameter = "") : base(GetMessage(connectionError, additionalParameter))
        {
            ConnectionError = connectionError;
        }

        public static string GetMessage(ConnectionError connectionError, string additionalParameter = "")
        {
            // The error's Description() text and the extra parameter are joined with no separator,
            // so any spacing or punctuation must come from the caller's string.
            var value = connectionError.Description() + additionalParameter;
            return value;
        }

        public BluetoothConnectionException(string message) : base(message)
        {
        }

        public BluetoothConnectionException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }
}
