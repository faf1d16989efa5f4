/*
 * Drives a Yeti device over its channel: sends commands and pairs each with its reply, collects
 * identity and version data, and runs firmware updates through an update service.
 * SendCommandTransmitRaw puts an InternalTransmission in the shared _internalTransmission field,
 * sends, and waits for it to be completed. While that field is set, incoming Bluetooth responses
 * are not split, and parsed transmit responses are offered to it first by
 * TryHandleParsedResponseInternally. ApplyUpdatePackage puts the channel in update mode before
 * validating and updating, and takes it out again afterwards.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Internal.Update;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Update;
using Alrinor.Sdk.Common.Public.Update.Enums;
using Alrinor.Sdk.Core.Commands;
using Alrinor.Sdk.Core.Communication;
using Alrinor.Sdk.Core.Communication.Bluetooth;
using Alrinor.Sdk.Core.Communication.DeviceChannels;
using Alrinor.Sdk.Core.Extensions;

namespace Alrinor.Sdk.Core.Device
{
    internal sealed class YetiDevice : DeviceBase<IYetiCommands>, IYetiDeviceInternal
    {
        private readonly IYetiUpdateService _updateService;
        private InternalTransmission _internalTransmission;

        internal YetiDevice(
            IPayloadService payloadService,
            IResponseService responseService,
            DeviceChannelBase deviceChannel,
            IYetiCommands commands,
            IDeviceInfo deviceInfo,
            IYetiUpdateServiceFactory updateServiceFactory)
            : base(payloadService, responseService, deviceChannel, commands, deviceInfo)
        {
            // Passes this instance to the factory, so the created update service is tied to this
            // device.
            _updateService = updateServiceFactory.Create(this);
        }

        /// <summary>
        /// The as cast yields null when the channel is not a YetiDeviceChannel.
        /// </summary>
        private YetiDeviceChannel YetiDeviceChannel => DeviceChannel as YetiDeviceChannel;

        public override bool CanRead => true;

        public async Task HidModeOn()
        {
            Logger.Debug("HID mode on");
            await YetiDeviceChannel.HidModeOn();
        }

        public async Task HidModeOff()
        {
            Logger.Debug("HID mode off");
            await YetiDeviceChannel.HidModeOff();
        }

        public async Task<YetiDeviceInformation> GetDeviceInfo()
        {
            // A direct cast, so it throws InvalidCastException if AvailableCommands is not a
            // YetiCommands.
            var yetiCommands = (YetiCommands)AvailableCommands;
            // Note: Data streaming mode might initially interfere with the sequence of commands.
            // Therefore the query for the brand name is repeated once if there is no response.
            var brandResponse = await SendCommandTransmit(yetiCommands.GetBrandDistocom);
            if (brandResponse.FailCause == YetiTransmitFailCause.NoResponse)
            {
                // SendCommandTransmitRaw already resends once on NoResponse, so the brand query
                // can go out up to four times in all.
                brandResponse = await SendCommandTransmit(yetiCommands.GetBrandDistocom);
            }
            var modeResponse = await SendCommandTransmit(yetiCommands.GetIdDistocom);
            var serialBtResponse = await SendCommandTransmit(yetiCommands.GetSerialAppDistocom);
            var swVersionBtResponse = await SendCommandTransmit(yetiCommands.GetSoftwareVersionAppDistocom);
            var serialFtaResponse = await SendCommandTransmit(yetiCommands.GetSerialFtaDistocom);
            var swVersionFtaResponse = await SendCommandTransmit(yetiCommands.GetSoftwareVersionFtaDistocom);
            var serialEdmResponse = await SendCommandTransmit(yetiCommands.GetSerialEdmDistocom);
            var swVersionEdmResponse = await SendCommandTransmit(yetiCommands.GetSoftwareVersionEdmDistocom);

            // The constructor takes the three software versions before the three serials, which is
            // not the order they are queried in.
            return new YetiDeviceInformation(
                brandResponse.ActualResponse,
                modeResponse.ActualResponse,
                swVersionBtResponse.ActualResponse,
                swVersionEdmResponse.ActualResponse,
                swVersionFtaResponse.ActualResponse,
                serialBtResponse.ActualResponse,
                serialEdmResponse.ActualResponse,
                serialFtaResponse.ActualResponse);
        }

        public async Task<DownloadResult> CheckForAvailableFirmwareOnline(VersionType versionType)
        {
            try
            {
                // Any exception is logged and rethrown through Logger.LogAndThrow, so callers
                // still see the failure.
                return await _updateService.DownloadBinaries(versionType);
            }
            catch (Exception ex)
            {
                throw Logger.LogAndThrow(ex);
            }
        }

        public async Task<UpdateResult> ApplyUpdatePackage(UpdatePackage updatePackage, UpdateType updateType, IProgress<UpdateProgress> progress)
        {
            UpdateResult result = null;

            try
            {
                Logger.Trace($"{nameof(ApplyUpdatePackage)} started for updateType {updateType}, reconnecting without pairing");
                // Update mode is entered before the package is validated, so even a rejected
                // package goes through the enter and exit cycle.
                await YetiDeviceChannel.EnterUpdateMode();
                Logger.Trace($"{nameof(ApplyUpdatePackage)} started, reconnecting without pairing done");

                _updateService.ValidatePackage(updatePackage, updateType);
                Logger.Trace($"Validating package successful, starting update");

                result = await _updateService.UpdateFirmware(updatePackage, updateType, progress);
            }
            catch (Exception ex)
            {
                throw Logger.LogAndThrow(ex);
            }
            finally
            {
                Logger.Trace($"{nameof(ApplyUpdatePackage)} finished, reconnecting with pairing");
                // Runs in the finally block, so update mode is exited on success, on a failed
                // validation or update, and when EnterUpdateMode itself threw.
                await YetiDeviceChannel.ExitUpdateMode();
                Logger.Trace($"{nameof(ApplyUpdatePackage)} finished, reconnecting with pairing done");
            }

            // Any exception has already been rethrown by this point, so a result is returned only
            // after UpdateFirmware completed.
            return result;
        }

        public Task<IYetiTransmitResponse> SendCommandTransmit(ICommand command, bool shouldNotValidateResponse = false, string[] parameters = null, TimeSpan timeout = default(TimeSpan), CancellationToken ct = default(CancellationToken))
        {
            // A null parameters argument becomes an empty array. The reply is later matched
            // against command.Value.
            var payload = PayloadService.PreparePayload(command, parameters ?? new string[0]);
            var taskResult = SendCommandTransmitRaw(command.Value, payload, shouldNotValidateResponse, timeout, ct);
            return taskResult;
        }

        public Task<IYetiTransmitResponse> SendCommandTransmit(string command, bool shouldNotValidateResponse = false, string[] parameters = null, TimeSpan timeout = default(TimeSpan), CancellationToken ct = default(CancellationToken))
        {
            var payload = PayloadService.PreparePayload(command, parameters ?? new string[0]);
            var taskResult = SendCommandTransmitRaw(command, payload, shouldNotValidateResponse, timeout, ct);
            return taskResult;
        }

        public async Task<IYetiTransmitResponse> SendCommandTransmitRaw(string commandValue, byte[] payload, bool shouldNotValidateResponse = false, TimeSpan timeout = default(TimeSpan), CancellationToken ct = default(CancellationToken), bool retrying = false)
        {
            // Both an omitted timeout and an explicit TimeSpan.Zero become two seconds. The same
            // timeout is used for the retry.
            if (timeout == default(TimeSpan))
            {
                timeout = TimeSpan.FromSeconds(2);
            }

            // Replaces any pending transmission, so only one command can wait for a reply at a
            // time. A second concurrent call would take over the field.
            _internalTransmission = new InternalTransmission(commandValue);

            await SendInternal(commandValue, payload, timeout, ct);

            // Returns whatever Finish stored, or null if nothing matched before the wait ended.
            var responseString = await _internalTransmission.WaitForResponseAsync(timeout, ct);

            // A missing reply becomes the text "No response" before it is wrapped in a response
            // object.
            var response = responseString ?? "No response";

            // Clearing the field lets later responses be split and handled normally again.
            _internalTransmission = null;

            var responseObj = new YetiTransmitResponse(commandValue, response);

            // The retrying flag limits this to one resend. The second call passes true, so it
            // never recurses further.
            if (!retrying && !responseObj.Successful && responseObj.FailCause == YetiTransmitFailCause.NoResponse)
            {
                return await SendCommandTransmitRaw(commandValue, payload, shouldNotValidateResponse, timeout, ct, true);
            }

            // Validation runs only after any retry, and only on the final response object.
            if (!shouldNotValidateResponse)
            {
                responseObj.Validate();
            }

            return responseObj;
        }

        protected override IEnumerable<IRawResponse> SplitResponsesIfNeeded(IRawResponse rawResponse)
        {
            // Splitting a Bluetooth response with more than one key is skipped while a
            // transmission is pending. At that point the response goes to the base handling as a
            // whole.
            if (_internalTransmission == null &&
                rawResponse is BluetoothRawResponse bluetoothRawResponse &&
                bluetoothRawResponse.KeyByteData.Keys.Count() > 1)
            {
                return bluetoothRawResponse.Split();
            }

            return base.SplitResponsesIfNeeded(rawResponse);
        }

        protected override bool TryHandleParsedResponseInternally(IResponse response)
        {
            // Returning true consumes the response. Responses that Finish rejects, or that are not
            // TransmitYetiResponse, fall through to the base handler.
            if (_internalTransmission != null &&
                response is TransmitYetiResponse transmitResponse &&
                _internalTransmission.Finish(transmitResponse))
            {
                return true;
            }

            return base.TryHandleParsedResponseInternally(response);
        }

        /// <summary>
        /// Holds the state of one command: the command text to match, the first accepted reply, and
        /// an event that releases the waiting caller.
        /// </summary>
        private class InternalTransmission
        {
            private readonly string _command;
            private string _response;
            private readonly ManualResetEvent _mre = new ManualResetEvent(false);
            private bool _timedOut;

            internal InternalTransmission(string command)
            {
                _command = command;
            }

            public bool Finish(TransmitYetiResponse response)
            {
                if (_response != null)
                {
                    return false;
                }

                if (response.Transmit != null && response.Transmit.StartsWith(_command))
                {
                    _response = response.Transmit;

                    // _timedOut is assigned only after the wait returns, so it is still false
                    // while a reply arrives during the wait.
                    if (!_timedOut)
                    {
                        _mre.Set();
                    }

                    return true;
                }

                if (response.Transmit != null && response.Transmit.Contains("@E_"))
                {
                    _response = response.Transmit;

                    if (!_timedOut)
                    {
                        _mre.Set();
                    }

                    return true;
                }

                return false;
            }

            public async Task<string> WaitForResponseAsync(TimeSpan timeout, CancellationToken ct)
            {
                // Stores the bool result of the extension wait in _timedOut. The reply stored by
                // Finish is returned regardless of that result.
                _timedOut = await _mre.WaitOneAsync(timeout, ct);

                return _response;
            }
        }
    }
}
