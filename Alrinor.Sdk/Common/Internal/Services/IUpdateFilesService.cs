namespace Alrinor.Sdk.Common.Internal.Services
{
    using System.Threading.Tasks;
    using Public.Update;
    using Public.Update.Enums;
    using Update;

    /// <summary>
    /// Describes a service responsible for downloading update files from the cloud and saving them to the disk.
    /// </summary>
    internal interface IUpdateFilesService
    {
        /// <summary>
        /// Downloads a boot, application and back application from the cloud to the disk depending on the download type.
        /// </summary>
        /// <param name="yetiVersionInfo">The response from the version callback which is used for the url composition.</param>
        /// <param name="versionType">The download type.</param>
        /// <returns>A task containing a result object with information on the downloaded components.</returns>
        Task<DownloadResult> DownloadFirmwarePackage(YetiVersionInfo yetiVersionInfo, VersionType versionType);
    }
}
