/*
 * Uint reason codes for session events, consecutive from None = 0 to ClientSessionKick = 7 in
 * declaration order.
 */
namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// The reason of session event
    /// </summary>
    internal enum SessionEventReason : uint
    {
        None = 0,
        ClientTemporaryGone = 1,
        ClientAbandonedSession = 2,
        ClientJoinedSession = 3,
        SessionClosed = 4,
        SessionChangedOwner = 5,
        SessionCreated = 6,
        ClientSessionKick = 7
    }
}
