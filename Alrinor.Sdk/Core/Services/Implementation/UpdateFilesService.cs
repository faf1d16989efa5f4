/*
 * Builds a firmware update package for a device from its reported version info. The flow starts
 * with an update URL and downloads a JSON product catalog from it. It picks the product matching
 * the app serial and, when an FTA is present, the component matching the FTA serial. For each
 * pick, GetFirmware finds the target version, downloads and unzips its archive into the cache
 * directory, and turns the unpacked files into FirmwareBinary objects. Expected failures come back
 * as a DownloadResult with a fail reason, and exceptions are handed to Logger.LogAndThrow, whose
 * result becomes the DownloadResult.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.Http;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Internal.Update;
using Alrinor.Sdk.Common.Internal.Update.Abstractions;
using Alrinor.Sdk.Common.Public.Update;
using Alrinor.Sdk.Common.Public.Update.Enums;
using Alrinor.Sdk.Core.Extensions.Update;
using Newtonsoft.Json;

namespace Alrinor.Sdk.Core.Services.Implementation
{
    internal class UpdateFilesService : IUpdateFilesService
    {
        private readonly IFilesDirProvider _filesDirProvider;
        private readonly IUrlComposer _urlComposer;

        public UpdateFilesService(IUrlComposer urlComposer, IFilesDirProvider filesDirProvider)
        {
            _urlComposer = urlComposer;
            _filesDirProvider = filesDirProvider;
        }

        public async Task<DownloadResult> DownloadFirmwarePackage(YetiVersionInfo versionInfo, VersionType versionType)
        {
            try
            {
                var url = _urlComposer.Compose(versionInfo);

                // Compose returns null when neither the intern nor the regular update license key
                // is valid, so a missing license stops the flow before any download.
                if(url == null)
                    return new DownloadResult(UpdateFailReason.InvalidOrMissingUpdateLicense);

                Logger.Trace("Download url composed successfuly");
                var products = await DownloadProductsInfo(url);

                Logger.Trace("Products info downloaded successfuly");
                var product = products.SelectCorrectFirmware(versionInfo.App.Serial);

                if (product == null)
                {
                    Logger.Error("Device product not found, returning");
                    return new DownloadResult(UpdateFailReason.UnableToSelectCorrectProductForThisDevice);
                }

                Logger.Trace($"Selected device product: {product.Identifier}");

                var deviceUpdate = await GetFirmware(product, versionInfo.App, versionType, "app");
                Logger.Trace($"Selected firmare based on device product: {deviceUpdate?.ProductIdentifier} - current version: {deviceUpdate?.CurrentVersion}, next version: {deviceUpdate?.NextVersion}");

                // The sentinel serial "@E_NOT_AVAILABLE" means the device reports no FTA, so the
                // package carries only the device update and a null component list.
                if (versionInfo.Fta.Serial == "@E_NOT_AVAILABLE")
                {
                    Logger.Trace("Fta not available, returning");
                    return new DownloadResult(new UpdatePackage(product.Brand.Identifier, deviceUpdate, null));
                }

                var component = product.Components.SelectCorrectFirmware(versionInfo.Fta.Serial);
                Logger.Trace($"Selected component: {component?.Identifier}");

                // If no component matches the FTA serial, componentUpdate stays null and the
                // package gets a null component array rather than an empty one.
                var componentUpdate = component == null ? null : await GetFirmware(component, versionInfo.Fta, versionType, "cmp");
                Logger.Trace($"Selected firmware based on component: {componentUpdate?.ProductIdentifier} - current version: {componentUpdate?.CurrentVersion}, next version: {componentUpdate?.NextVersion}");

                // The cast relies on CreateUpdate having produced a ComponentUpdate, which it does
                // only when the component is a FirmwareComponent.
                return new DownloadResult(new UpdatePackage(product.Brand.Identifier, deviceUpdate, componentUpdate == null ? null : new[] { (ComponentUpdate)componentUpdate }));
            }
            catch (Exception ex)
            {
                return new DownloadResult(Logger.LogAndThrow(ex));
            }
        } 

        /// <summary>
        /// Returns null when GetVersion finds no version for the device's current version and the
        /// requested type. The prefix ("app" or "cmp") keeps device and component archives apart in
        /// the shared cache directory, for example app_&lt;id&gt;.zip unzipped into app_&lt;id&gt;.
        /// </summary>
        private async Task<FirmwareUpdate> GetFirmware(IProduct product, YetiVersion versionInfo, VersionType versionType, string prefix)
        {
            var latestProductVersion = product.GetVersion(versionInfo.Version, versionType);
            if (latestProductVersion == null)
                return null;

            var filesZipLocation = Path.Combine(_filesDirProvider.CacheDir, $"{prefix}_{latestProductVersion.Identifier}.zip");
            var unzippedDir = await latestProductVersion.DownloadAndUnzip(filesZipLocation, Path.Combine(_filesDirProvider.CacheDir, $"{prefix}_{latestProductVersion.Identifier}"));
            var binaries = await ExtractBinaries(unzippedDir);
            var update = CreateUpdate(product, versionInfo, latestProductVersion, binaries);
            return update;
        }

        /// <summary>
        /// The current version comes from the device and the next version from the selected
        /// ProductVersion identifier. Components also carry their version and serial commands.
        /// </summary>
        private static FirmwareUpdate CreateUpdate(IProduct product, YetiVersion versionInfo, ProductVersion version,
                                                   IEnumerable<FirmwareBinary> binaries)
        {
            if (product is FirmwareComponent component)
            {
                return new ComponentUpdate(product.Name, product.Identifier, versionInfo.Version, version.Identifier, binaries, component.VersionCommand, component.SerialCommand);
            }
            return new FirmwareUpdate(product.Name, product.Identifier, versionInfo.Version, version.Identifier, binaries);
        }

        /// <summary>
        /// Only top-level files of the unzipped directory are read. Each file is loaded fully into
        /// memory before its name is checked.
        /// </summary>
        private static async Task<IEnumerable<FirmwareBinary>> ExtractBinaries(DirectoryInfo unzippedDir)
        {
            var updateFiles = new List<FirmwareBinary>();

            foreach (var file in unzippedDir.EnumerateFiles())
            {
                var fileParts = file.Name.Split('_');
                byte[] buffer;
                using (var fileContent = file.OpenRead())
                {
                    buffer = new byte[fileContent.Length];
                    await fileContent.ReadAsync(buffer, 0, buffer.Length);
                }

                // The name must be address_name_order, with address and order in hex:
                // "8000_main_1" gives address 32768, name "main" and order 1. Names with any other
                // number of underscore parts are read but dropped.
                if (fileParts.Length == 3)
                {
                    var address = Convert.ToInt32(fileParts[0], 16);
                    var name = fileParts[1];
                    var order = Convert.ToInt32(fileParts[2], 16);
                    updateFiles.Add(new FirmwareBinary(address, name, order, buffer));
                }
            }

            return updateFiles;
        }
     
        /// <summary>
        /// A new HttpClient is created and disposed per call. The result is null when the catalog
        /// has no Products.
        /// </summary>
        private static async Task<IList<FirmwareProduct>> DownloadProductsInfo(string url)
        {
            using (var client = new HttpClient())
            {
                var json = await client.GetStringAsync(url);
                return JsonConvert.DeserializeObject<FirmwareInfo>(json).Products?.ToList();
            }
        }

        /// <summary>
        /// Shared NLog logger for all instances of this class.
        /// </summary>
        private static readonly NLog.Logger Logger = NLog.LogManager.GetCurrentClassLogger();
    }
}
