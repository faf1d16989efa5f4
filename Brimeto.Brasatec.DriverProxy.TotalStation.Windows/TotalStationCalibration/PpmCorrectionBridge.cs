using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brasatec = Brimeto.Brasatec;
using Connection = Brimeto.Brasatec.Connection;

namespace TotalStationCalibration
{
    /// <summary>
    /// Brasatec interface to get the ppm correction.
    /// </summary>

    class PpmCorrectionBridge : BrasatecPpmCorrectionParameterBase
    {
        /// <summary>
        /// Reference instance of the driver proxy sensor
        /// </summary>
        readonly CachingSensor _proxySensor;

        /// <summary>
        /// Reference instance of the proxy object.
        /// </summary>
        private readonly IBrasatecPpmCorrectionParameterProxy _brasatecObject;

        /// <summary>
        /// Constructor of PpmCorrectionBridge.
        /// </summary>
        public PpmCorrectionBridge(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            // The sensor is kept so that every later read can recheck its connection state.
            _proxySensor = proxySensor;

            // A closed connection fails here, before the native correction proxy is requested.
            if (_proxySensor.ConnectionState != Connection.ConnectionState.Open)
            {
                throw new Brasatec.NotConnectedException();
            }

            _brasatecObject = IBrasatecPpmCorrectionParameterProxy.getBrasatecPpmCorrectionParameter(interfaceProxy);
        }

        #region MeasurementParameter functions

        /// <summary>
        /// getter function to get carrier wave length.
        /// </summary>
        /// <returns>Carrier wave length</returns>
        public override double CarrierWaveLength
        {
            get
            {
                // Checked on every read because the instrument may disconnect after the bridge was
                // built.
                if (_proxySensor.ConnectionState != Connection.ConnectionState.Open)
                {
                    throw new Brasatec.NotConnectedException();
                }

                return _brasatecObject.getCarrierWaveLength();
            }
        }

        /// <summary>
        /// getter function to get refractive index.
        /// </summary>
        /// <returns>Refractive index</returns>
        public override double RefractiveIndex
        {
            get
            {
                // Same guard as the carrier wave length read; without it the call would reach the
                // native driver while disconnected.
                if (_proxySensor.ConnectionState != Connection.ConnectionState.Open)
                {
                    throw new Brasatec.NotConnectedException();
                }

                return _brasatecObject.getRefractiveIndex();
            }
        }
        #endregion
    }
}
