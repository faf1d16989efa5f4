/*
 * Uint registration flag bits, where MatchNameCollision at 0x1 is the only bit.
 */
using System;

namespace Brimeto.Core.Supervisor
{
    [Flags]
    internal enum RegClientFlags : uint
    {
        None                = 0x00000000,
        MatchNameCollision  = 0x00000001,
    }
}
