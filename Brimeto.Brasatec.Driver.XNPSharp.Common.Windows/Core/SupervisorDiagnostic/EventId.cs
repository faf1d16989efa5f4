/*
 * RunProcessCompleted, 19, equals the RunProcess function code 0x13, while RunFileCheckCompleted
 * does not match its function code.
 */
namespace Brimeto.Core.SupervisorDiagnostic
{
    internal enum EventId : byte
    {
        RunProcessCompleted = 19,
        RunFileCheckCompleted = 1
    }
}
