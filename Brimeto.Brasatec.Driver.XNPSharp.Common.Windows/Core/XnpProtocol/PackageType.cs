/*
 * Byte codes for package headers: the package type, router package ids, XNP flag bits and
 * positions of XNP header fields.
 */
using System;

namespace Brimeto.Core.XnpProtocol
{
    [Flags]
    internal enum PackageType : byte
    {
        /// <summary>
        /// Xnp is zero, so HasFlag(Xnp) is true for any value.
        /// </summary>
        Xnp     = 0x00,
        Router  = 0x01
    }

    internal enum RouterPackageId : byte
    {
        None                        = 0x00,
        AddToRouterTable            = 0x01,
        AddToRouterTableAck         = 0x02,
        AddToRouterTableNack        = 0x03,
        RemoveFromRouterTable       = 0x04,
        RemoveFromRouterTabelAck    = 0x05
    }

    [Flags]
    internal enum XnpFlags : byte
    {
        None        = 0x00,
        Internal    = 0x40,
        Trace       = 0x80,
        /// <summary>
        /// AllFlags is 0xF0, the top four bits, which covers Internal 0x40 and Trace 0x80 plus two
        /// bits no member names.
        /// </summary>
        AllFlags    = 0xF0
    }

    /// <summary>
    /// Field offsets within the XNP header
    /// </summary>
    internal enum XnpHeadFieldOffset : byte
    {
        CoreVersion = 0,
        Type        = 1,
        ToAddress   = 2,
        FromAddress = 4,
        PackageSize = 6,
        Counter     = 8,
        /// <summary>
        /// Checksum spans positions 10 to 13 and Data starts at 14, while ToAddress, FromAddress,
        /// PackageSize and Counter each span two.
        /// </summary>
        Checksum    = 10,
        Data        = 14
    }
}
