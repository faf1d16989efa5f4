namespace Alrinor.Sdk.Common.Internal.Services
{
    /// <summary>
    /// Interface for getting the cache directory.
    /// </summary>
    internal interface IFilesDirProvider
    {
        /// <summary>
        /// Gets cache directory.
        /// </summary>
        string CacheDir { get; }
    }
}
