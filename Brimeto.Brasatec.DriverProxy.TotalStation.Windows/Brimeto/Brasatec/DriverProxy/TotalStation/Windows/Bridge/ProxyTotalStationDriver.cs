namespace Brimeto.Brasatec.DriverProxy.TotalStation.Windows.Bridge
{
    using Brimeto.Brasatec.DriverProxy.Common.Windows.Bridge;
    using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
    using TotalStationCalibration;

    /// <summary>
    /// Handling of a total station driver.
    /// </summary>
    public abstract class ProxyTotalStationDriver : ProxyDriver
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="ProxyTotalStationDriver"/> class.
        /// </summary>
        /// <param name="license">
        /// License instance for the driver.
        /// </param>
        /// <param name="libraryName">
        /// Name of the shared library.
        /// </param>
        protected ProxyTotalStationDriver(IApplicationLicense license, string libraryName)
            : base(license, libraryName)
        {
        }

        /// <summary>
        /// Creates the sensor of the driver.
        /// </summary>
        /// <returns>
        /// The created sensor
        /// </returns>
        protected override ISensor CreateSensorInternal()
        {
            // The sensor is built on the driver proxy held by the base class, so it must be set
            // before the base class asks for a sensor.
            return new CachingSensor(this._driverProxy);
        }
    }
}
