namespace Brimeto.Brasatec.Interfaces.TotalStation.RadioConfigurationTS
{
    public enum RadioMode
    {
        ElectronicDistanceMeter = 0,
    }
}
