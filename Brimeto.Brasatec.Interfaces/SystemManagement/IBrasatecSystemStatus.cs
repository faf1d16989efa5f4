namespace Brimeto.Brasatec.Interfaces.SystemManagement
{
    /// <summary>
    /// The system status of the sensor.
    /// </summary>
    public interface IBrasatecSystemStatus : IBrasatecInterface
    {
    }
}
