namespace Alrinor.Sdk.Common.Internal.Device.Abstractions
{
    using System;
    using System.Threading;
    using System.Threading.Tasks;
    using Public.Communication.Commands;
    using Public.Device;
    using Update;

    /// <summary>
    /// A Yeti device with the text commands that its update uses.
    /// </summary>
    internal interface IYetiDeviceInternal : IYetiDevice
    {
        Task<IYetiTransmitResponse> SendCommandTransmit(ICommand command, bool shouldNotValidateResponse = false, string[] parameters = null, TimeSpan timeout = default(TimeSpan), CancellationToken ct = default(CancellationToken));

        Task<IYetiTransmitResponse> SendCommandTransmit(string command, bool shouldNotValidateResponse = false, string[] parameters = null, TimeSpan timeout = default(TimeSpan), CancellationToken ct = default(CancellationToken));

        Task<IYetiTransmitResponse> SendCommandTransmitRaw(string commandValue, byte[] payload, bool shouldNotValidateResponse = false, TimeSpan timeout = default(TimeSpan), CancellationToken ct = default(CancellationToken), bool retrying = false);
    }
}
