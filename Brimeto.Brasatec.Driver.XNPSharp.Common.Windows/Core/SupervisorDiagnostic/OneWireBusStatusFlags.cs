/*
 * Uint bus status where 0 means AllOk and the two error values are distinct bits.
 */
namespace Brimeto.Core.SupervisorDiagnostic
{
    internal enum OneWireBusStatusFlags : uint
    {
        AllOk               = 0x00000000,
        ErrorBusGrounded    = 0x00000001,
        DriverIssue         = 0x00000002
    }
}
