/*
 * Declares a factory that creates an ITcpClient for a given IP endpoint.
 */
namespace Alrinor.Sdk.Common.Internal.Factories
{
    using System.Net;
    using Communication;
#pragma warning disable 1591

    internal interface ITcpClientFactory
    {
        ITcpClient Create(IPEndPoint endPoint);
    }
}
