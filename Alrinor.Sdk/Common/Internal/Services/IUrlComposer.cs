namespace Alrinor.Sdk.Common.Internal.Services
{
    using Update;

    /// <summary>
    /// Describes a service responsible for composing a download url.
    /// </summary>
    internal interface IUrlComposer
    {
        /// <summary>
        /// Concatenates a base url with a query string, which is derived from the version callback object.
        /// </summary>
        /// <param name="versionInfo">The version callback object used for the query string generation.</param>
        /// <returns>A concatenated string of both.</returns>
        string Compose(YetiVersionInfo versionInfo);
    }
}
