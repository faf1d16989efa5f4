namespace Alrinor.Sdk.Common.Internal.Services
{
    using System;
    using System.Threading.Tasks;
    using Public.Update;
    using Public.Update.Enums;

    /// <summary>
    /// Describes a service responsible for the update of a Yeti Device.
    /// </summary>
    internal interface IYetiUpdateService
    {
        /// <summary>
        /// Downloads already extracted firmware binaries that are used to build the update package.
        /// </summary>
        /// <param name="versionType">The <see cref="VersionType"/> needed to build the update package.</param>
        /// <returns>A <see cref="Task{T}"/> which contains an object, which tells whether the download was successful.</returns>
        Task<DownloadResult> DownloadBinaries(VersionType versionType);

        /// <summary>
        /// Applies an <see cref="UpdatePackage"/> depending on <see cref="UpdateType"/> to a Yeti Device.
        /// </summary>
        /// <param name="updatePackage">The update package containing the firmware data and commands.</param>
        /// <param name="updateType">The type of update - complete or partly.</param>
        /// <param name="progress">The progress for reporting the current application state for UI feedback.</param>
        /// <returns>A result object which contains the essentials of the update result.</returns>
        Task<UpdateResult> UpdateFirmware(UpdatePackage updatePackage, UpdateType updateType, IProgress<UpdateProgress> progress);

        /// <summary>
        /// Validates an update package to ensure semantic correctness before sending it to the Yeti Device.
        /// </summary>
        /// <param name="updatePackage">The <see cref="UpdatePackage"/> to validate.</param>
        /// <param name="updateType">The <see cref="UpdateType"/> defined by the user.</param>
        void ValidatePackage(UpdatePackage updatePackage, UpdateType updateType);
    }
}
