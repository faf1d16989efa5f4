/*
 * Drives a firmware update of a device over its command channel. DownloadBinaries reads the
 * device's app and FTA serials and versions and passes them to the files service to fetch a
 * package. ValidatePackage checks that the package holds what the chosen update type needs.
 * UpdateFirmware puts the device into update mode, sends each binary, then activates the update.
 * Each binary transfer opens with an "update start_" command whose reply gives the block size,
 * writes the chunks with pauses between them, and ends with a CRC32 checksum. UpdateFirmware does
 * not call ValidatePackage itself.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Internal.Update;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Exceptions;
using Alrinor.Sdk.Common.Public.Update;
using Alrinor.Sdk.Common.Public.Update.Enums;
using Alrinor.Sdk.Core.Commands;
using NLog;

namespace Alrinor.Sdk.Core.Services.Implementation
{
    internal class YetiUpdateService : IYetiUpdateService
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        private readonly IUpdateFilesService _updateFilesService;
        private readonly YetiCommands _yetiCommands;
        private readonly IYetiDeviceInternal _yetiDevice;

        public YetiUpdateService(IUpdateFilesService updateFilesService, IYetiDeviceInternal yetiDevice, IYetiCommands yetiCommands)
        {
            _updateFilesService = updateFilesService;
            _yetiDevice = yetiDevice;
            // The cast needs the concrete YetiCommands type; any other IYetiCommands
            // implementation makes construction fail with InvalidCastException.
            _yetiCommands = (YetiCommands) yetiCommands;
        }

        public async Task<DownloadResult> DownloadBinaries(VersionType versionType)
        {
            Logger.Trace($"DownloadBinaries started, checking version, requested binaries versionType: {versionType}");
            var yetiVersionInfo = await GetVersionInfo();
            Logger.Trace($"Version returned: {yetiVersionInfo}");
            
            return await _updateFilesService.DownloadFirmwarePackage(yetiVersionInfo, versionType);
        }

        /// <summary>
        /// Update mode is switched on before any binary is sent, and an error there propagates out
        /// of this method. If the transfer result is unsuccessful, activation is skipped and that
        /// result is returned.
        /// </summary>
        public async Task<UpdateResult> UpdateFirmware(UpdatePackage updatePackage, UpdateType updateType,
            IProgress<UpdateProgress> progress)
        {
            Logger.Trace("Turning on update mode");
            await TurnOnUpdateMode();
            Logger.Trace("Turning on update mode successful");

            UpdateResult updateResult;
            if (updateType == UpdateType.Device)
            {
                updateResult = await UpdateDevice(updatePackage.MainUpdate.Binaries, progress);
            }
            else
            {
                updateResult = await UpdateComponents(updatePackage.ComponentUpdates, progress);
            }

            if (!updateResult.Successful) return updateResult;
            Logger.Trace("Activating update");
            // The reply to the activate command is not inspected; a freshly constructed result is
            // returned after it regardless.
            await _yetiDevice.SendCommandTransmit(_yetiCommands.UpdateActivate, false, null, TimeSpan.FromSeconds(5));
            return new UpdateResult();
        }

        /// <summary>
        /// Each component's enabling command is sent first. If that reply is unsuccessful, that
        /// component's binaries are skipped without error and the loop moves on to the next
        /// component.
        /// </summary>
        private async Task<UpdateResult> UpdateComponents(
            System.Collections.Generic.IEnumerable<ComponentUpdate> componentUpdates, IProgress<UpdateProgress> progress)
        {
            foreach (var componentUpdate in componentUpdates)
            {
                var enablingResponse = await _yetiDevice.SendCommandTransmit(componentUpdate.SerialCommand);

                if (enablingResponse.Successful)
                {
                    foreach (var binary in componentUpdate.Binaries)
                    {
                        try
                        {
                            await TransferBinary(binary, progress);
                        }
                        catch (Exception e)
                        {
                            // The first binary that fails ends the whole update, so no later
                            // binaries or components are sent; whatever LogAndThrow returns is
                            // wrapped in the result.
                            return new UpdateResult(Logger.LogAndThrow(e, ""));
                        }
                    }
                }
            }

            return new UpdateResult();
        }

        /// <summary>
        /// Sends the main binaries in order with no enabling command; the first failure stops the
        /// loop and is reported in the result.
        /// </summary>
        private async Task<UpdateResult> UpdateDevice(
            System.Collections.Generic.IEnumerable<FirmwareBinary> mainUpdateBinaries, IProgress<UpdateProgress> progress)
        {
            foreach (var binary in mainUpdateBinaries)
            {
                try
                {
                    await TransferBinary(binary, progress);
                }
                catch (Exception e)
                {
                    return new UpdateResult(Logger.LogAndThrow(e, ""));
                }
            }

            return new UpdateResult();
        }

        /// <summary>
        /// Device updates need a non-null MainUpdate, and component updates need at least one
        /// ComponentUpdate. A null ComponentUpdates makes Any throw ArgumentNullException. Any
        /// other enum value is rejected.
        /// </summary>
        public void ValidatePackage(UpdatePackage updatePackage, UpdateType updateType)
        {
            switch (updateType)
            {
                case UpdateType.Device:
                    if (updatePackage.MainUpdate == null)
                    {
                        throw new Exception("App update chosen but no app binaries in UpdatePackage");
                    }

                    break;
                case UpdateType.Component:
                    if (!updatePackage.ComponentUpdates.Any())
                    {
                        throw new Exception("Component update chosen but no component binaries in UpdatePackage");
                    }

                    break;
                default:
                    throw new ArgumentOutOfRangeException(nameof(updateType), updateType, null);
            }
        }


        private async Task TransferBinary(FirmwareBinary binary, IProgress<UpdateProgress> progress)
        {
            // NOTE! 2s delay required in update mode for reliable communication
            await Task.Delay(2000);
            var commandRaw = "update start_" + binary.Command;
            var commandResponse = await _yetiDevice.SendCommandTransmit(commandRaw, false, new[] { binary.RealSizeString },
                TimeSpan.FromSeconds(5));
            // The device's reply must contain a colon; the text after the first colon becomes the
            // block size that later controls how the binary is split into chunks.
            var responses = commandResponse.ActualResponse.Split(':');
            if (responses.Length < 2)
            {
                throw new YetiTransmitException(commandResponse);
            }

            binary.SetBlockSize(responses[1]);

            // A double is used so the progress fraction is not cut to zero by integer division.
            // For example, with BlockCount 4, the reports before each chunk are 0, 0.25, 0.5 and
            // 0.75.
            double chunkNumber = 0;
            foreach (var updateChunk in binary)
            {
                progress.Report(new UpdateProgress($"Transfer of {binary.Command}",
                    chunkNumber / binary.BlockCount));
                await WriteUpdateChunk(updateChunk);
                chunkNumber += 1;
            }

            // Send the checksum of the binary
            var crc = binary.Crc32;
            // The checksum is sent only after every chunk has been written, and progress reaches 1
            // only after it is sent.
            await _yetiDevice.SendCommandTransmit(_yetiCommands.UpdateChecksum, false, new[] { crc });
            progress.Report(new UpdateProgress($"Transfer of {binary.Command}", 1));
        }

        /// <summary>
        /// Each chunk goes in two steps: first an UpdateWrite header carrying offset, CRC and
        /// length, then the raw bytes with a 10 second timeout. A pause follows before the next
        /// chunk.
        /// </summary>
        private async Task WriteUpdateChunk(UpdateChunk updateChunk)
        {
            Logger.Debug($"Writing chunk {updateChunk}");
            string[] parameters =
            {
                updateChunk.Offset,
                updateChunk.Crc,
                updateChunk.Length
            };
            await _yetiDevice.SendCommandTransmit(_yetiCommands.UpdateWrite, false, parameters);
            await _yetiDevice.SendCommandTransmitRaw("update write", updateChunk.Bytes, false,
                TimeSpan.FromSeconds(10), default(System.Threading.CancellationToken), false);
            //write update is not an actual command on the device. Sending "update write" simulates the call so the 'next' message is skipped. Using it to give the device time to process a chunk.
            // Allow the device time to update during transfer. Empirically 1 second works well.
            // this gives approx 1KB/s with chunk size = 1k. 
            // Note, BLE ACK messages back will prevent the BLE stack overloading.

            await Task.Delay(1000);
        }

        /// <summary>
        /// Builds version data from two serial and version pairs, one for the app and one for the
        /// FTA, together with the device brand and id.
        /// </summary>
        private async Task<YetiVersionInfo> GetVersionInfo()
        {
            var device = await _yetiDevice.GetDeviceInfo();
            var yetiVersionApp = new YetiVersion(device.SerialApp, device.SoftwareVersionApp);
            var yetiVersionFta = new YetiVersion(device.SerialFta, device.SoftwareVersionFta);
            var yetiVersionInfo = new YetiVersionInfo(device.Brand, device.Id, yetiVersionApp, yetiVersionFta);
            return yetiVersionInfo;
        }

        /// <summary>
        /// A reply of "1" to the update-mode query is treated as "already in update mode". In that
        /// case the update status is fetched only so it can be logged, and the method throws, so a
        /// transfer never starts from that state.
        /// </summary>
        private async Task TurnOnUpdateMode()
        {
            var inUpdateModeResponse = await _yetiDevice.SendCommandTransmit(_yetiCommands.InUpdateMode, true);
            Logger.Trace($"IsInUpdateMode? {inUpdateModeResponse}");
            if (inUpdateModeResponse.ActualResponse == "1")
            {
                var getUpdateStatus = await _yetiDevice.SendCommandTransmit("getUpdateStatus");
                throw Logger.LogAndThrow<Exception>($"getUpdateStatus command response {getUpdateStatus}",
                    nameof(TurnOnUpdateMode));
            }

            // Next command does not work when greyfox is already in update mode, so need to have have if statement above.
            await _yetiDevice.SendCommandTransmit(_yetiCommands.UpdateSetFlag);
            Logger.Trace("UpdateSetFlag successful");
            // The update flag is sent before the reset, in that order; both replies are left
            // unchecked.
            await _yetiDevice.SendCommandTransmit(_yetiCommands.ResetDevice);
            Logger.Trace("ResetDevice successful");
        }
    }
}
