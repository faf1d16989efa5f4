namespace Alrinor.Sdk.Common.Public.Device
{
    using System;
    using System.Runtime.InteropServices;
    using System.Threading.Tasks;
    using Alrinor.Sdk.Common.Public.Communication.Commands;
    using Update;
    using Update.Enums;

    /// <summary>
    /// Describes the public interface for the Yeti device.
    /// with Yeti specific commands.
    /// </summary>
    [ComVisible(true)]
    public interface IYetiDevice : IDevice<IYetiCommands>, IDevice
    {
        /// <summary>
        /// Called before update to prepare Yeti devices to property update answers.
        /// </summary>
        /// <returns>A task to wait for. Nothing.</returns>
        Task HidModeOn();

        /// <summary>
        /// Called after update to announce Yeti device that its work is done.
        /// </summary>
        /// <returns>A task to wait for. Nothing.</returns>
        Task HidModeOff();

        /// <summary>
        /// Gets details of device.
        /// </summary>
        /// <returns>Device Info.</returns>
        Task<YetiDeviceInformation> GetDeviceInfo();

        /// <summary>
        ///  Queries the cloud if there is a new firmware and returns the details if true.
        /// </summary>
        /// <param name="versionType">Version type.</param>
        /// <returns>Download result.</returns>
        Task<DownloadResult> CheckForAvailableFirmwareOnline(VersionType versionType);

        /// <summary>
        /// Applies an <see cref="UpdatePackage"/> depending on <see cref="UpdateType"/> to a Yeti Device.
        /// </summary>
        /// <param name="updatePackage">The update package containing the firmware data and commands.</param>
        /// <param name="updateType">The type of update - complete or partly.</param>
        /// <param name="progress">The progress for reporting application state for UI feedback.</param>
        /// <returns>A result object which contains the essentials of the update result.</returns>
        Task<UpdateResult> ApplyUpdatePackage(UpdatePackage updatePackage, UpdateType updateType, IProgress<UpdateProgress> progress);
    }
}
