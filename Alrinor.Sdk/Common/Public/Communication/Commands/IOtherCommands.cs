namespace Alrinor.Sdk.Common.Public.Communication.Commands
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Contains commands that are common to Wifi and Bluetooth devices.
    /// </summary>
    [ComVisible(true)]
    public interface IOtherCommands : IDeviceCommands
    {
        /// <summary>
        /// Gets the command that simply terminates the measurement session.
        /// </summary>
        ICommand Terminator { get; }
    }
}
