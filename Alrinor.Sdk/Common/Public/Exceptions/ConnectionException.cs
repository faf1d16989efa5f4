/*
 * Base exception for connection failures. Only subclasses can set ConnectionError, so an instance
 * built from the public message constructors keeps the enum's default value.
 */
using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Common.Public.Exceptions
{
    [ComVisible(true)]
    public class ConnectionException : Exception
    {
        protected ConnectionException()
        {
        }

        public ConnectionException(string message) : base(message)
        {
        }

        public ConnectionException(string message, Exception innerException) : base(message, innerException)
        {
        }

        public ConnectionError ConnectionError { get; protected set; }
    }
}
