namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System;
    using System.Threading.Tasks;

    /// <summary>
    /// Connects a TCP client and reads its messages.
    /// </summary>
    internal interface ITcpListener : IDisposable
    {
        Task Connect();
    }
}
