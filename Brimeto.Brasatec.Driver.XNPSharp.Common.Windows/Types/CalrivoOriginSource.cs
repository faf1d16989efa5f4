/*
 * Two int-backed bit sets, and ResolveOptions bits combine by OR, for example SkipProtocol |
 * SkipTopNamespaces = 5.
 */
using System;

namespace Brimeto.Types
{
    [Flags]
    internal enum CalrivoOriginSource
    {
        None = 0x0000,
        Client = 0x0001,
        Server = 0x0002,
        Any = 0x0003 // Client | Server
    }
    [Flags]
    internal enum ResolveOptions
    {
        None = 0x0000,
        SkipProtocol = 0x0001,
        ValidationTypeOnly = 0x0002,
        SkipTopNamespaces = 0x0004
    }
}
