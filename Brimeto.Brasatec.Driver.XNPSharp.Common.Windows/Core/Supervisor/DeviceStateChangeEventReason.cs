/*
 * Uint reason codes where EnteredToState is 1, while in StateChangeEventReason it is 2.
 */
namespace Brimeto.Core.Supervisor
{
    internal enum DeviceStateChangeEventReason : uint
    {
        None = 0,
        EnteredToState = 1
    }
}
