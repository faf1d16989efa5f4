/*
 * Exposes the correction values of a connected sensor, and the only kind handled is the IMU
 * centering alignment error. The proxy object is fetched once in the constructor. Each public call
 * checks the connection state again before using it and throws NotConnectedException when the
 * sensor is not connected.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.Corrections;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.CorrectionValues;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Corrections;

namespace App.Gnss
{
    internal class SensorCorrectionValues : BrasatecCorrectionValuesBase
    {
        private readonly ProxySensor proxySensor;

        private readonly IBrasatecCorrectionValuesProxy correctionValuesProxy;

        public SensorCorrectionValues(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.proxySensor = proxySensor;
            // Construction throws when the sensor is not connected, so an instance that exists
            // always has its correction values proxy assigned.
            if (this.proxySensor.ConnectionState == ConnectionState.Connected)
            {
                correctionValuesProxy = IBrasatecCorrectionValuesProxy.getBrasatecCorrectionValues(interfaceProxy);
                return;
            }

            throw new NotConnectedException();
        }

        public override bool IsSupported<TInstrumentError>()
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            if (typeof (TInstrumentError) == typeof (IImuCenteringAlignmentError))
            {
                return correctionValuesProxy.isSupported(CorrectionValueTypeProxy.ImuCenteringAlignmentError);
            }
            // Any other error type is reported as unsupported without asking the proxy, whereas
            // GetError below throws NotSupportedException for those same types.
            return false;
        }

        public override TInstrumentError GetError<TInstrumentError>()
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            if (typeof (TInstrumentError) == typeof (IImuCenteringAlignmentError))
            {
                var instrErr = correctionValuesProxy.getError(CorrectionValueTypeProxy.ImuCenteringAlignmentError);
                // When the proxy has no error to give, the method returns default, which is null
                // for the interface type.
                if (instrErr == null)
                    return default(TInstrumentError);

                // Casting through object lets the concrete bridge wrapper be returned as the
                // generic type parameter, which a direct cast would not compile.
                return (TInstrumentError) (object) new Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.CorrectionValues.ImuCenteringAlignmentError(instrErr);
            }
            throw new System.NotSupportedException();
        }
    }
}
