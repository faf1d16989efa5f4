/*
 * Uint regulatory domain codes 0 to 3, so WorldWide is the zero default.
 */
namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Regulatory domains.
    /// </summary>
    internal enum RegulatoryDomain : uint
    {
        WorldWide = 0,
        Fcc = 1,
        Eu = 2,
        Japan = 3
    }
}
