/*
 * Hands out the one configuration object it was given, stored as passed with no copy or null
 * check.
 */
namespace Alrinor.Sdk.Common.Internal
{
    internal class ConfigurationProvider : IConfigurationProvider
    {
        public ConfigurationProvider(IConfigurationInternal configuration)
        {
            Configuration = configuration;
        }

        public IConfigurationInternal Configuration { get; }
    }
}
