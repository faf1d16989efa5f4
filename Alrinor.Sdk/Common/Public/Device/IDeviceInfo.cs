namespace Alrinor.Sdk.Common.Public.Device
{
    using System;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Interface for device descriptions.
    /// </summary>
    [ComVisible(true)]
    public interface IDeviceInfo : IEquatable<IDeviceInfo>
    {
        /// <summary>
        /// Gets Device name.
        /// </summary>
        string Name { get; }

        /// <summary>
        /// Gets Device unique id.
        /// </summary>
        string DeviceId { get; }

        /// <summary>
        /// Gets emun value indicating what kind of connection it is (PointType).
        /// </summary>
        ConnectionType ConnectionType { get; }

        /// <summary>
        /// Gets a value indicating whether device is Yeti.
        /// </summary>
        bool IsYeti { get; }

        /// <summary>
        /// Gets intreface enabling interaction with the device.
        /// </summary>
        IDevice Device { get; }

        /// <summary>
        /// Gets the type of the device.
        /// </summary>
        DeviceType DeviceType { get; }
    }
}
