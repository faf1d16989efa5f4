/*
 * Supervisor event ids 1 to 7, which differ from SubscriptionFlag bits, for example Server is 4
 * here and 16 there.
 */
namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Event Id 
    /// </summary>
    internal enum EventId : byte
    {
        Trace = 1,
        Log = 2,
        Network = 3,
        Server = 4,
        StateChange = 5,
        Session = 6,
        DeviceStateChange = 7
    }
}
