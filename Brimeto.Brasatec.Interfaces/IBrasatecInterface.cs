namespace Brimeto.Brasatec
{
    /// <summary>
    /// Marker of every feature interface a sensor hands out through GetInterface.
    /// </summary>
    public interface IBrasatecInterface
    {
        /// <summary>
        /// The interface type under which the sensor hands this feature out.
        /// </summary>
        InterfaceType InterfaceType { get; }
    }
}
