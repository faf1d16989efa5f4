namespace Alrinor.Sdk.Common.Public.Communication.Commands
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Interface containing available commands for ereader.
    /// </summary>
    [ComVisible(true)]
    public interface ICommands
    {
        /// <summary>
        /// Gets commands that are available through <see cref="Public.Device.ConnectionType"/>.WifiAccessPoint and <see cref="Public.Device.ConnectionType"/>.WifiHotspot.
        /// </summary>
        IWifiCommands AvailableWifiCommands { get; }

        /// <summary>
        /// Gets commands that can be send through <see cref="Public.Device.ConnectionType"/>.Bluetooth.
        /// </summary>
        IBluetoothCommands AvailableBluetoothCommands { get; }

        /// <summary>
        /// Gets services that can be send through <see cref="Public.Device.ConnectionType"/>.Bluetooth.
        /// </summary>
        IBluetoothServices AvailableBluetoothServices { get; }

        /// <summary>
        /// Gets commands that come with device channel (COM) or bluetooth.
        /// </summary>
        IOtherCommands Other { get; }       
        
        /// <summary>
        /// Gets commands that are available through Yeti.
        /// </summary>
        IYetiCommands AvailableYetiCommands { get; }
    }
}
