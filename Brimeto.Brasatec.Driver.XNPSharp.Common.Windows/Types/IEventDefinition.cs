using Brimeto.Types.Devices;

namespace Brimeto.Types
{
    /// <summary>
    /// Low level Definition of XNP Device
    /// </summary>
    internal interface IEventDefinition
    {
        #region "  === Methods ==="
        /// <summary>
        /// the ID of the event
        /// </summary>
        int EventId { get; }
        /// <summary>
        /// the name of the Event
        /// </summary>
        string EventName { get; }

        // --- Type According Methods
        /// <summary>
        /// offers the Definition of the Event
        /// </summary>
        DeviceEvent EventDefinition { get; }
        #endregion
    }
}
