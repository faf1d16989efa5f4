namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System;
    using System.IO;
    using System.Net;
    using System.Threading.Tasks;

    /// <summary>
    /// A TCP connection to a device.
    /// </summary>
    internal interface ITcpClient : IDisposable
    {
        Stream Stream { get; }

        IPEndPoint Endpoint { get; }

        bool Connected { get; }

        Task Connect();
    }
}
