namespace Brimeto.Brasatec.Interfaces.StartupConfiguration
{
    public enum StartupMode
    {
        RoboticRadio = 0,
        SerialCable = 1,
    }
}
