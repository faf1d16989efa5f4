namespace Alrinor.Sdk.Common.Public.Enums
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Possible states of a device connection.
    /// </summary>
    [ComVisible(true)]
    public enum ConnectionState
    {
        /// <summary>
        /// The connection is being established.
        /// </summary>
        Connecting = 0,

        /// <summary>
        /// The device is connected.
        /// </summary>
        Connected = 1,

        /// <summary>
        /// The device is disconnected.
        /// </summary>
        Disconnected = 2,

        /// <summary>
        /// The connection is being closed.
        /// </summary>
        Disconnecting = 3,

        /// <summary>
        /// The connection has been lost.
        /// </summary>
        LostConnection = 4,

        /// <summary>
        /// The interface used for the connection is offline.
        /// </summary>
        InterfaceOffline = 5,

        /// <summary>
        /// The connection is being re-established.
        /// </summary>
        Reconnecting = 6,

        /// <summary>
        /// The device is being updated.
        /// </summary>
        Updating = 7,
    }
}
