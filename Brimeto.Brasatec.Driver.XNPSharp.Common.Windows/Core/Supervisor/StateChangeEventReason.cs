namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Reason for StateChange event
    /// </summary>
    internal enum StateChangeEventReason : uint
    {
        /// <summary>
        /// A state transition is reported as LeftFromState (1) for the old state, then
        /// EnteredToState (2) for the new one.
        /// </summary>
        Unknown = 0,
        LeftFromState = 1,
        EnteredToState = 2
    }
}
