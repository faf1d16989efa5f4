using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Internal.Update;

namespace Alrinor.Sdk.Common.Public.Exceptions
{
    /// <summary>
    /// A Yeti device answered a text command with an error.
    /// </summary>
    [ComVisible(true)]
    public class YetiTransmitException : Exception
    {
        public YetiTransmitException(IYetiTransmitResponse response) : base(response.ToString())
        {
            Response = response;
        }

        public IYetiTransmitResponse Response { get; }
    }
}
