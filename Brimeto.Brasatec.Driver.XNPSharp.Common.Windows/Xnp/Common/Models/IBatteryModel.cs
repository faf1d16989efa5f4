using System;
using Brimeto.Core.Battery;

namespace Brimeto.Xnp.Common.Models
{
    /// <summary>
    /// Model holding the battery status of the instrument
    /// </summary>
    internal interface IBatteryModel
    {
        /// <summary>
        /// One event is raised for the battery status and another for the power-change subscription
        /// setting.
        /// </summary>
        event EventHandler<BatteryStatusEventArgs> BatteryStatusChanged;
        event EventHandler<SubscribeToPowerChangeEventsEventArgs> SubscribeToPowerChangeEventsChanged;

        /// <summary>
        /// Setting a property is expected to raise its matching event.
        /// </summary>
        BatteryStatus Status { get; set; }
        bool SubscribeToPowerChangeEvents { get; set; }
    }
}
