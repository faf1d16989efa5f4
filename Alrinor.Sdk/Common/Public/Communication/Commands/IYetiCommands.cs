namespace Alrinor.Sdk.Common.Public.Communication.Commands
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Describes the set of available commands for a Yeti devices.
    /// </summary>
    [ComVisible(true)]
    public interface IYetiCommands : IDeviceCommands
    {
        /// <summary>
        /// Gets the command to execute a measurement with Distance DC on a Yeti device.
        /// </summary>
        ICommand DistanceDC { get; }

        /// <summary>
        /// Gets the command which switches the Yeti device to Measure Plan mode.
        /// </summary>
        ICommand StartMeasurePlan { get; }

        /// <summary>
        /// Gets the command which switches the Yeti device to Smart Room mode.
        /// </summary>
        ICommand StartSmartRoom { get; }

        /// <summary>
        /// Gets the command which switches the Yeti device to initial Base Mode.
        /// </summary>
        ICommand StartBaseMode { get; }

        /// <summary>
        /// Gets the command to clear measured points on Yeti.
        /// </summary>
        ICommand Clear { get; }
    }
}
