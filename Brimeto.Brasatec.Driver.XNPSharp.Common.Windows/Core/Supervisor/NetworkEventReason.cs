namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Reasons for network event
    /// </summary>
    internal enum NetworkEventReason : byte
    {
        /// <summary>
        /// Values 0x07 and 0x08 are never assigned.
        /// </summary>
        None = 0x00,
        DeviceRegisteredToSupervisor = 0x01,
        ClientRegisteredToSupervisor = 0x02,
        DeviceUnregisteredFromSupervisor = 0x03,
        ClientUnregisteredFromSupervisor = 0x04,
        ClientRegisteredToDevice = 0x05,
        ClientUnregisteredFromDevice = 0x06,
        DeviceReachedInstrumentState = 0x09 // occurs only when active device state differ from closed connection state (e.g Stop the instrument after closing XNP link)
    }
}
