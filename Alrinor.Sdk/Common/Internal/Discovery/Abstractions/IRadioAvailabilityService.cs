namespace Alrinor.Sdk.Common.Internal.Discovery.Abstractions
{
    using System;
    using System.Threading.Tasks;

    /// <summary>
    /// Interface for radio availibility controlling.
    /// </summary>
    internal interface IRadioAvailabilityService : IDisposable
    {
        /// <summary>
        /// Triggered, when AvailableProperty changed.
        /// </summary>
        event EventHandler<AvailabilityEventArgs> AvailabilityChanged;

        /// <summary>
        /// Kind of transmission we get event about. Can be Bluetooth or Wifi.
        /// </summary>
        RadioKind RadioKind { get; }

        /// <summary>
        /// Indicator of hardware accessibility (is it turned on).
        /// </summary>
        bool Available { get; }

        /// <summary>
        /// Run any initialization needed.
        /// Must be run before consuming this service.
        /// </summary>
        Task Initialize();
    }
}
