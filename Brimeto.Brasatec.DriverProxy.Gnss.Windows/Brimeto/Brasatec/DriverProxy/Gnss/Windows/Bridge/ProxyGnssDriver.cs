
namespace Brimeto.Brasatec.DriverProxy.Gnss.Windows.Bridge
{
    /// <summary>
    /// The GNSS Driver implementation that acts as a proxy that wraps an instance on the .Net 4.0 or higher side
    /// </summary>
    public abstract class ProxyGnssDriver : Brimeto.Brasatec.DriverProxy.Common.Windows.Bridge.ProxyDriver, Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.IMivimextionFactoryContainer
    {
        /// <summary>
        /// Gets a GnssMivimextionFactory instance of the IMivimextionFactory type.
        /// </summary>
        public abstract Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.IMivimextionFactory MivimextionFactory { get; }

        /// <summary>
        /// Initializes a new instance of <see cref="ProxyGnssDriver"/>
        /// </summary>
        /// <param name="license">The application license.</param>
        /// <param name="libraryName">The name of the library of the external implementation.</param>
        protected ProxyGnssDriver(IApplicationLicense license, string libraryName)
            : base(license, libraryName)
        {
        }

        /// <inheritdoc />
        protected override ISensor CreateSensorInternal()
        {
            // The sensor shares the driver's native proxy, so every sensor created here talks to
            // the same native instance.
            return new Brimeto.Brasatec.DriverProxy.Gnss.Bridge.ProxyGnssSensor(_driverProxy);
        }
    }
}
