namespace Alrinor.Sdk.Configuration
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Settings a caller may give <see cref="AlrinorSdk.Create"/>; what is left null takes the SDK's
    /// default (files beside the SDK's assembly, the default device name patterns).
    /// </summary>
    [ComVisible(true)]
    public class AlrinorSdkConfiguration
    {
        /// <summary>
        /// Path of the commands file (commands.json) that holds the devices' command tables.
        /// </summary>
        public string CommandsFilePath { get; set; }

        /// <summary>
        /// Path of the SDK's NLog configuration.
        /// </summary>
        public string NLogConfigFilePath { get; set; }

        public string[] YetiPatterns { get; set; }

        public string[] DistoPatterns { get; set; }

        public string[] OtherDevicesPatterns { get; set; }
    }
}
