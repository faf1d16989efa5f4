namespace Alrinor.Sdk.Common.Internal.Factories
{
    using System.Runtime.CompilerServices;
    using Communication;
    using Discovery.Abstractions;

    /// <summary>
    /// Interface for UDP client factory.
    /// </summary>
    internal interface IUdpClientFactory
    {
        /// <summary>
        /// Creates instance of <see cref="IUdpClient"/>.
        /// </summary>
        /// <returns>New instance of <see cref="IUdpClient"/>.</returns>
        IUdpClient Create([CallerMemberName] string caller = "");
    }
}
