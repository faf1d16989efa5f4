namespace Alrinor.Sdk.Common.Internal
{
    /// <summary>
    /// The SDK's settings: files it reads and the name patterns of supported devices.
    /// </summary>
    internal interface IConfigurationInternal
    {
        string CommandsFilePath { get; }

        string NLogConfigFilePath { get; }

        string[] YetiPatterns { get; }

        string[] DistoPatterns { get; }

        string[] OtherDevicesPatterns { get; }
    }
}
