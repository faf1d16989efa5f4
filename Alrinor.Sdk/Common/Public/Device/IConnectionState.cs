namespace Alrinor.Sdk.Common.Public.Device
{
    using System.Runtime.InteropServices;
    using Enums;

    /// <summary>
    /// Connection state property.
    /// </summary>
    [ComVisible(true)]
    public interface IConnectionState
    {
        /// <summary>
        /// Gets <see cref="ConnectionState"/>.
        /// </summary>
        ConnectionState ConnectionState { get; }
    }
}
