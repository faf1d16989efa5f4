namespace Alrinor.Sdk.Common.Public.Device
{
    using System.Runtime.InteropServices;
    using Communication.Commands;

    /// <summary>
    /// Public interface for <see cref="IDevice{T}"/>.
    /// </summary>
    /// <typeparam name="TCommands">Available commands data type.</typeparam>
    [ComVisible(true)]
    public interface IDevice<out TCommands> : IDevice
        where TCommands : IDeviceCommands
    {
        /// <summary>
        /// Gets available device commands.
        /// </summary>
        TCommands AvailableCommands { get; }
    }
}
