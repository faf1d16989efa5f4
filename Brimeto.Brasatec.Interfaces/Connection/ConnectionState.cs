namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// State of the link to a sensor. Open is the name some callers use for Connected.
    /// </summary>
    public enum ConnectionState
    {
        Disconnected = 0,
        Connecting = 1,
        Connected = 2,
        Open = Connected,
        Disconnecting = 3,
        Reconnecting = 4,
        LinkDown = 5,
        WaitingForSensorToTurnOn = 6,
        Rebooting = 7,
    }
}
