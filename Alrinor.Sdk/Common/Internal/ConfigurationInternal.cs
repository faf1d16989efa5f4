/*
 * Holds the configuration values, two file paths and three pattern arrays, whose setters are
 * internal, so only code inside this assembly can assign them.
 */
namespace Alrinor.Sdk.Common.Internal
{
    internal class ConfigurationInternal : IConfigurationInternal
    {
        public string CommandsFilePath { get; internal set; }

        public string NLogConfigFilePath { get; internal set; }

        public string[] YetiPatterns { get; internal set; }

        public string[] DistoPatterns { get; internal set; }

        public string[] OtherDevicesPatterns { get; internal set; }
    }
}
