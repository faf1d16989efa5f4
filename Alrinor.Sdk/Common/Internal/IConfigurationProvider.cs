namespace Alrinor.Sdk.Common.Internal
{
    internal interface IConfigurationProvider
    {
        IConfigurationInternal Configuration { get; }
    }
}
