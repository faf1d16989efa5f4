namespace Alrinor.Sdk.Common.Public.Communication.Commands
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Contains available commands that can be send to ereader over WIFI interface.
    /// </summary>
    [ComVisible(true)]
    public interface IWifiCommands : IDeviceCommands
    {
        /// <summary>
        /// Gets a command to receive horizontal and vertical angle.
        /// </summary>
        ICommand MeasureAngle { get; }

        /// <summary>
        /// Gets a command to get polar measurement data.
        /// </summary>
        ICommand MeasurePolar { get; }
        
        /// <summary>
        /// Gets a command to get inclination measurement data.
        /// </summary>
        ICommand MeasureIncline { get; }

        /// <summary>
        /// Gets a command to turn the laser on.
        /// </summary>
        ICommand LaserOn { get; }

        /// <summary>
        /// Gets a command to turn the laser off.
        /// </summary>
        ICommand LaserOff { get; }

        /// <summary>
        /// Gets a command to get the ip address of the device.
        /// </summary>
        ICommand GetIpAdress { get; }

        /// <summary>
        /// Gets a command to get the software name of the device.
        /// </summary>
        ICommand GetSoftwareName { get; }

        /// <summary>
        /// Gets a command to get the battery status of the device.
        /// </summary>
        ICommand GetBattery { get; }

        /// <summary>
        /// Gets a command to get the temperature of the device.
        /// </summary>
        ICommand GetTemperature { get; }

        /// <summary>
        /// Gets a command to enter the level mode.
        /// </summary>
        ICommand LevelModeEnable { get; }

        /// <summary>
        /// Gets a command to exit the level mode.
        /// </summary>
        ICommand LevelModeDisable { get; }

        /// <summary>
        /// Gets a command to lock the level mode.
        /// </summary>
        ICommand LevelModeLock { get; }

        /// <summary>
        /// Gets a command to unlock the level mode.
        /// </summary>
        ICommand LevelModeUnlock { get; }
    }
}
