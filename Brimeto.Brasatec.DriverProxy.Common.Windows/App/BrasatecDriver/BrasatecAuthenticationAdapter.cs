using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.Authentication;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.BrasatecDriver
{
    /// <summary>
    /// Brasatec Authentication Windows Implementation
    /// </summary>
    internal class BrasatecAuthenticationAdapter : BrasatecAuthenticationBase
    {
        /// <summary>
        /// The lock object.
        /// </summary>
        private readonly object _lock = new object();

        /// <summary>
        /// The proxy sensor.
        /// </summary>
        private readonly ProxySensor _proxySensor;

        /// <summary>
        /// The brasatec authentication proxy.
        /// </summary>
        private readonly IBrasatecAuthenticationProxy _brasatecAuthenticationProxy;

        /// <summary>
        /// Initializes a new instance of the <see cref="BrasatecAuthenticationAdapter"/> class.
        /// </summary>
        /// <param name="proxySensor">
        /// The proxy sensor.
        /// </param>
        /// <param name="interfaceProxy">
        /// The interface proxy.
        /// </param>
        public BrasatecAuthenticationAdapter(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this._proxySensor = proxySensor;
            // Construction fails with NotConnectedException unless the sensor is connected, so the
            // driver authentication interface is only fetched on a live connection.
            if (this._proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            this._brasatecAuthenticationProxy = IBrasatecAuthenticationProxy.getAuthentication(interfaceProxy);
        }

        /// <summary>
        /// Sets the pin
        /// </summary>
        /// <param name="pin">The pin to set</param>
        public override void SetAuthenticationPin(string pin)
        {
            // Each call checks the connection again, since it can drop after construction; the
            // driver is only reached while connected.
            if (this._proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The pin string is passed to the driver unchanged; this method does no validation of
            // its own.
            this._brasatecAuthenticationProxy.setAuthenticationPin(pin);
        }

        /// <summary>
        /// Gets the authentication pin
        /// </summary>
        /// <returns>The authentication pin</returns>
        public override string GetAuthenticationPin()
        {
            if (this._proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The pin comes straight from the driver on each call and is not cached here.
            return this._brasatecAuthenticationProxy.getAuthenticationPin();
        }

        /// <summary>
        /// Gets the authentication puk
        /// </summary>
        /// <returns>The authentication puk</returns>
        public override string GetAuthenticationPuk()
        {
            if (this._proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The puk is read from the driver under the same connection rule as the pin.
            return this._brasatecAuthenticationProxy.getAuthenticationPuk();
        }
    }
}
