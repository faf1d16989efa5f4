/*
 * Collects default values as constants: name patterns, two file names, a port pair and four time
 * intervals. The TimeSpan values are static readonly rather than const because C# allows const
 * only for primitive types, strings, enums and null, and TimeSpan is a struct. All members are
 * internal, so only code inside this assembly can use them.
 */
using System;

namespace Alrinor.Sdk.Common.Internal
{
    /// <summary>
    /// Predefined constants used by Alrinor.Sdk.
    /// </summary>
    internal static class AlrinorSdkConstants
    {
        #region Default string definitions

        internal const string DefaultDistoPattern = ".*DISTO.*";
        internal const string DefaultYetiPattern = ".*X3.*";
        internal const string DefaultCyclopsPattern = ".*X4.*";
        internal const string DefaultEltezaPattern = ".*PD-I .*";

        /// <summary>
        /// Bare file names with no directory part.
        /// </summary>
        internal const string DefaultCommandsFileName = "commands.json";
        internal const string DefaultNLogConfigFileName = "AlrinorSdkNLog.config.xml";

        #endregion

        #region Default URLs definitions

        internal const int DefaultDistoPort = 22222;
        /// <summary>
        /// The event port is the command port plus one.
        /// </summary>
        internal const int DefaultDistoEventPort = 22223;
        internal const string DefaultDistoIpAddress = "192.168.87.81";

        #endregion

        #region Default time values

        internal static readonly TimeSpan DefaultCommandTimeout = TimeSpan.FromSeconds(1);
        internal static readonly TimeSpan DefaultDiscoveryInterval = TimeSpan.FromSeconds(10);
        internal static readonly TimeSpan DefaultConnectionCheckInterval = TimeSpan.FromSeconds(3);
        internal static readonly TimeSpan DefaultDiscoveryUdpListeningInterval = TimeSpan.FromSeconds(5);

        #endregion
    }
}
