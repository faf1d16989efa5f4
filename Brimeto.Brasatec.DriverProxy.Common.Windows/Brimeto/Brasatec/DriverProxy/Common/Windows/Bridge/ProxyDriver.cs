using Brimeto.Brasatec.DriverCommon.Core;
using System;
using Brimeto.Brasatec.DriverProxy.Common;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Common.Windows.Bridge
{
    /// <summary>
    /// Implementation of an interface for the native Windows ProxyDriver
    /// </summary>
    public abstract class ProxyDriver : Brimeto.Brasatec.DriverProxy.Common.Bridge.ProxyDriver
    {
        /// <summary>
        /// Kept in a field so the license proxy stays referenced as long as this driver, since the
        /// native driver calls back into it.
        /// </summary>
        private readonly IApplicationLicenseProxy applicationLicenseProxy;
        /// <summary>
        /// constructor that connects to the native BRASATEC driver
        /// </summary>
        /// <param name="license">Application License</param>
        /// <param name="libraryName">Name of the shared library</param>
        protected ProxyDriver(IApplicationLicense license, String libraryName)
            : base(license)
        {
            // Must run before loadDriver, which needs the proxy to hand the license to the native
            // library.
            applicationLicenseProxy = GetLicenseProxy(license);

            // instanciate the driver
            _driverProxy = DriverManager.loadDriver(libraryName, applicationLicenseProxy);
        }
    }
}
