namespace Alrinor.Sdk.Common.Internal.Communication
{
    using Device.Abstractions;
    using Public.Enums;

    /// <summary>
    /// A connection to one device, as its connection states see it.
    /// </summary>
    internal interface IDeviceChannel
    {
        /// <summary>
        /// Gets or sets the current state; a state sets its successor here.
        /// </summary>
        IConnectionStateInternal ConnectionState { get; set; }

        /// <summary>
        /// Reports a new connection state to the channel's listeners.
        /// </summary>
        void OnConnectionStateChanged(ConnectionState connectionState);
    }
}
