namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// What the sensor does when the link is closed. Normal, Soft, Graceful and NoAction leave the
    /// instrument running (KeepRunning); SwitchOffInstrument turns it off (ShutDown). ConnectionLost
    /// closes a link that can no longer reach the instrument.
    /// </summary>
    public enum DisconnectMode
    {
        KeepRunning = 0,
        PowerOff50Percent = 1,
        ShutDown = 2,
        Restart = 3,
        RestartCommunication = 4,
        Normal = KeepRunning,
        Soft = KeepRunning,
        Graceful = KeepRunning,
        NoAction = KeepRunning,
        SwitchOffInstrument = ShutDown,
        ReleaseConnectionLock = 5,
        ConnectionLost = 6,
    }
}
