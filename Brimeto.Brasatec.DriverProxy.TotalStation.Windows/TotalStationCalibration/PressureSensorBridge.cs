using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brasatec = Brimeto.Brasatec;
using Connection = Brimeto.Brasatec.Connection;

namespace TotalStationCalibration
{
    /// <summary>
    /// Brasatec interface to get the pressure.
    /// </summary>
    class PressureSensorBridge : BrasatecPressureBase
    {
        /// <summary>
        /// Reference instance of the driver proxy sensor
        /// </summary>
        readonly CachingSensor _proxySensor;

        /// <summary>
        /// Reference instance of the proxy object.
        /// </summary>
        private readonly IBrasatecPressureProxy _brasatecObject;

        /// <summary>
        /// Constructor of PressureSensorBridge.
        /// </summary>
        /// <param name="proxySensor">Driver proxy sensor.</param>
        /// <param name="interfaceProxy">Instance of interface proxies.</param>
        public PressureSensorBridge(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            _proxySensor = proxySensor;

            // Checked before the native proxy is fetched, so no bridge is ever built for a sensor
            // that is not open.
            if (_proxySensor.ConnectionState != Connection.ConnectionState.Open)
            {
                throw new Brasatec.NotConnectedException();
            }

            // Resolved once here and reused by every later read.
            _brasatecObject = IBrasatecPressureProxy.getBrasatecPressure(interfaceProxy);
        }

        #region GetPressure function

        public override double GetPressure()
        {
            // The connection can drop after construction, so each read checks it again before
            // calling into the driver.
            if (_proxySensor.ConnectionState != Connection.ConnectionState.Open)
            {
                throw new Brasatec.NotConnectedException();
            }

            return _brasatecObject.getPressure();
        }
        #endregion
    }
}
