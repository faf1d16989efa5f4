namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// State of the link to a sensor. Connected is the default value: callers test
    /// "ConnectionState != default(ConnectionState)" for "not connected", and a new sensor sets
    /// Disconnected explicitly. Open and Online are names some callers use for Connected, Paused for
    /// LinkDown.
    /// </summary>
    public enum ConnectionState
    {
        Connected = 0,
        Open = Connected,
        Disconnected = 1,
        Connecting = 2,
        Disconnecting = 3,
        Reconnecting = 4,
        LinkDown = 5,
        WaitingForSensorToTurnOn = 6,
        Rebooting = 7,
        Online = Connected,
        Paused = LinkDown,
    }
}
