using System;

namespace Brimeto.Core.SupervisorDiagnostic
{
    /// <summary>
    /// Enum ConsoleAppendMode gathers input modes for redirected console
    /// </summary>
    [Flags]
    internal enum ConsoleAppendMode : uint
    {
        /// <summary>
        /// The none
        /// </summary>
        None = 0x00000000,
        /// <summary>
        /// Create (overwrite) file for console redirection input
        /// </summary>
        Create = 0x00000001,
        /// <summary>
        /// Append file for for console redirection input
        /// </summary>
        Append = 0x00000002,
        /// <summary>
        /// Do not perform console redirection unless some error is detected
        /// </summary>
        Redirect = 0x00000004,
    }
}
