namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Sent as a 32-bit value.
    /// </summary>
    internal enum ServerEventReason : uint
    {
        CapabilitiesChanged = 1
    }
}
