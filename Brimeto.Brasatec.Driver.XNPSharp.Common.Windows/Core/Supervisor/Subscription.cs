using System;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Command on the subscriptions.
    /// When adding or removing subscriptions flags shall be used.
    /// </summary>
    internal enum SubscriptionCommand : byte
    {
        /// <summary>
        /// The summary recommends using the Flags commands (3 and 4) for adding and removing
        /// subscriptions.
        /// </summary>
        None = 0,
        Subscribe = 1,
        Unsubscribe = 2,
        SubscribeFlags = 3,
        UnsubscribeFlags = 4
    }

    /// <summary>
    /// Subscription types.
    /// </summary>
    [Flags]
    internal enum SubscriptionType : byte
    {
        /// <summary>
        /// Despite [Flags], most values are plain indices: Server = 5 equals Network | Log, and
        /// StateChange = 6 equals Trace | Log. Use SubscriptionFlag wherever bits need to be
        /// combined.
        /// </summary>
        None = 0,
        Network = 1,
        Trace = 2,
        Log = 4,
        Server = 5,
        StateChange = 6,
        Session = 7,
        DeviceStateChange = 8,
        PowerChange = 9
    }

    /// <summary>
    /// Subscription flags.
    /// </summary>
    [Flags]
    internal enum SubscriptionFlag : byte
    {
        /// <summary>
        /// No subscriptions
        /// </summary>
        None = 0,
        /// <summary>
        /// Instrument disconnect reasons
        /// </summary>
        Network = 1,
        /// <summary>
        /// Instrument traces
        /// </summary>
        Trace = 2,
        /// <summary>
        /// Instrument info, warning and error messages
        /// </summary>
        Log = 4,
        /// <summary>
        /// Instrument and client registrations and unregistrations
        /// </summary>
        DeviceStateChange = 8, // i.e. xnp device state change
        /// <summary>
        /// Instrument capabilities change and supervisor state (business, security)change
        /// </summary>
        Server = 16,
        /// <summary>
        /// supervisor sleep, run, service and update state change
        /// </summary>
        StateChange = 32,
        /// <summary>
        /// Session related events
        /// </summary>
        Session = 64,
        /// <summary>
        /// The highest bit of the byte; all eight flags set gives 0xFF.
        /// </summary>
        PowerChange = 128
    }
}
