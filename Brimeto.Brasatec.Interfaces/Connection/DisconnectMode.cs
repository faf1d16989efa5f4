namespace Brimeto.Brasatec.Connection
{
    /// <summary>
    /// What the sensor does when the link is closed.
    /// </summary>
    public enum DisconnectMode
    {
        KeepRunning = 0,
        PowerOff50Percent = 1,
        ShutDown = 2,
        Restart = 3,
        RestartCommunication = 4,
    }
}
