namespace Alrinor.Sdk.Common.Public.Communication.Commands
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Contains avilable commands that can be send to ereader over bluetooth.
    /// </summary>
    [ComVisible(true)]
    public interface IBluetoothCommands : IDeviceCommands
    {
        /// <summary>
        /// Gets command to read the distance.
        /// </summary>
        ICommand Distance { get; }

        /// <summary>
        /// Gets command to switch laser on.
        /// </summary>
        ICommand LaserOn { get; }

        /// <summary>
        /// Gets command to switch laser off.
        /// </summary>
        ICommand LaserOff { get; }

        /// <summary>
        /// Gets the command to start a tracking mode.
        /// </summary>
        ICommand StartTracking { get; }

        /// <summary>
        /// Gets the command to stop a tracking mode.
        /// </summary>
        ICommand StopTracking { get; }

        /// <summary>
        /// Gets the command to clear measured points on Yeti.
        /// </summary>
        ICommand Clear { get; }
    }
}
