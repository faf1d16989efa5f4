namespace Brimeto.Brasatec.Interfaces.KeyValueChange
{
    /// <summary>
    /// Changes key/value settings of the sensor.
    /// </summary>
    public interface IBrasatecKeyValueChange : IBrasatecInterface
    {
    }
}
