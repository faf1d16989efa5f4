/*
 * Uint trace channel bits, one per member, so masks combine by OR, for example Registrations |
 * LowLevel = 0x05.
 */
using System;

namespace Brimeto.Core.Supervisor
{
    [Flags]
    internal enum TraceMaskSupervisorChannel : uint
    {
        None = 0x00000000,
        Registrations = 0x00000001,
        PowerStates =   0x00000002,
        LowLevel =      0x00000004,
        ExDebug1 =      0x00000008,
        ExDebug2 =      0x00000010,
        ExDebug3 =      0x00000020,
        ExDebug4 =      0x00000040,
    }
}
