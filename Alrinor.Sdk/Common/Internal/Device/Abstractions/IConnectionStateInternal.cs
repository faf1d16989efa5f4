namespace Alrinor.Sdk.Common.Internal.Device.Abstractions
{
    using Public.Device;

    /// <summary>
    /// One state of a device channel's connection; it knows what may be done in it and which state
    /// follows.
    /// </summary>
    internal interface IConnectionStateInternal : IConnectionState
    {
        bool CanConnect { get; }

        bool CanDisconnect { get; }

        bool CanSendCommands { get; }

        /// <summary>
        /// Moves the channel on to the following state.
        /// </summary>
        /// <param name="disconnecting">True when the move is part of a disconnect.</param>
        void Next(bool disconnecting = false);
    }
}
