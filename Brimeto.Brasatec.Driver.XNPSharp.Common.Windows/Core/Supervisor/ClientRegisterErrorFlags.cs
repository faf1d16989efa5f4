/*
 * Client registration error bits, one bit per member, so SameName | Unlocked gives 10.
 */
using System;

namespace Brimeto.Core.Supervisor
{
    [Flags]
    internal enum ClientRegisterErrorFlags : byte
    {
        None = 0,
        AlreadyRegistered = 1,
        SameName = 2,
        SameAddess = 4,
        Unlocked = 8,
        PinPukEnabled = 16,
        PinLocked = 32,
        PukLocked = 64
    }
}
