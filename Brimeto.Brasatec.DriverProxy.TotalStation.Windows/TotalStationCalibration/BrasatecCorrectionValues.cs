/*
 * Exposes the calibration correction values of a connected total station through the common
 * correction-values base class by querying a native correction proxy taken from the interface
 * proxy. Each call first checks that the sensor is still connected, then matches the requested
 * error interface type to one proxy enum value. GetError wraps the native error object it receives
 * in the matching adapter class, so callers get the common interface type rather than a proxy.
 */
using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.Corrections;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Corrections;

namespace TotalStationCalibration
{
    class CorrectionValues : BrasatecCorrectionValuesBase
    {
        /// <summary>
        /// Only its ConnectionState is read, as the gate at the start of the constructor and of
        /// both public methods.
        /// </summary>
        private readonly ProxySensor _proxySensor;
        private readonly IBrasatecCorrectionValuesProxy _brasatecCorrectionValues;

        /// <summary>
        /// Throws NotConnectedException before the interface proxy is touched, so no correction
        /// proxy is fetched for a disconnected sensor.
        /// </summary>
        public CorrectionValues(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            _proxySensor = proxySensor;
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();
            _brasatecCorrectionValues = IBrasatecCorrectionValuesProxy.getBrasatecCorrectionValues(interfaceProxy);
        }

        /// <summary>
        /// Tests the type argument against five error interfaces in turn; a type outside them
        /// returns false instead of throwing, unlike GetError.
        /// </summary>
        public override bool IsSupported<TInstrumentError>()
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            if (typeof(TInstrumentError) == typeof(IOpticalCollimationError)) return _brasatecCorrectionValues.isSupported(CorrectionValueTypeProxy.CVP_Optical);
            if (typeof(TInstrumentError) == typeof(ITrackerCollimationError)) return _brasatecCorrectionValues.isSupported(CorrectionValueTypeProxy.CVP_Tracker);
            if (typeof(TInstrumentError) == typeof(IGreenHighPowerLaserCollimationError)) return _brasatecCorrectionValues.isSupported(CorrectionValueTypeProxy.CVP_GreenHighPowerLaser);
            if (typeof(TInstrumentError) == typeof(ITrunnionAxisError)) return _brasatecCorrectionValues.isSupported(CorrectionValueTypeProxy.CVP_TrunnionAxisError);
            // Because of the &&, the proxy is asked only when the type is ITiltOffset; for any
            // other type false is returned without a proxy call.
            return typeof(TInstrumentError) == typeof(ITiltOffset) && _brasatecCorrectionValues.isSupported(CorrectionValueTypeProxy.CVP_TiltOffset);
        }

        /// <summary>
        /// Returns default(TInstrumentError) when the proxy has no error object for a supported
        /// type, and throws NotSupportedException for a type outside the five.
        /// </summary>
        public override TInstrumentError GetError<TInstrumentError>()
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            if (typeof(TInstrumentError) == typeof(IOpticalCollimationError))
            {
                var instrumentError = _brasatecCorrectionValues.getError(CorrectionValueTypeProxy.CVP_Optical);
                if (instrumentError == null) return default(TInstrumentError);
                // The cast goes through object because C# cannot convert a concrete class straight
                // to a type parameter; at run time it succeeds only if the adapter implements
                // TInstrumentError.
                return (TInstrumentError)(object)new OpticalCollimationErrorAdapter(instrumentError);
            }

            if (typeof(TInstrumentError) == typeof(ITrackerCollimationError))
            {
                var instrumentError = _brasatecCorrectionValues.getError(CorrectionValueTypeProxy.CVP_Tracker);
                if (instrumentError == null) return default(TInstrumentError);
                return (TInstrumentError)(object)new TrackerCollimationErrorAdapter(instrumentError);
            }

            if (typeof(TInstrumentError) == typeof(IGreenHighPowerLaserCollimationError))
            {
                var instrumentError = _brasatecCorrectionValues.getError(CorrectionValueTypeProxy.CVP_GreenHighPowerLaser);
                if (instrumentError == null) return default(TInstrumentError);
                return (TInstrumentError)(object)new GreenLaserCollimationErrorAdapter(instrumentError);
            }

            if (typeof(TInstrumentError) == typeof(ITrunnionAxisError))
            {
                var instrumentError = _brasatecCorrectionValues.getError(CorrectionValueTypeProxy.CVP_TrunnionAxisError);
                if (instrumentError == null) return default(TInstrumentError);
                return (TInstrumentError)(object)new TrunnionAxisErrorAdapter(instrumentError);
            }

            if (typeof(TInstrumentError) == typeof(ITiltOffset))
            {
                var instrumentError = _brasatecCorrectionValues.getError(CorrectionValueTypeProxy.CVP_TiltOffset);
                if (instrumentError == null) return default(TInstrumentError);
                return (TInstrumentError)(object)new TiltOffsetAdapter(instrumentError);
            }

            throw new NotSupportedException();
        }
    }

    /// <summary>
    /// Builds the common TiltOffset from the native proxy by reading its trunnion and sighting
    /// components while it is being constructed; only those values reach the base class, and this
    /// class keeps no reference to the proxy.
    /// </summary>
    class TiltOffsetAdapter : Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Corrections.TiltOffset
    {
        public TiltOffsetAdapter(IInstrumentErrorProxy proxyObject)
            : base(GetInstrumentErrorSafeCast(proxyObject).getTrunnion(), GetInstrumentErrorSafeCast(proxyObject).getSighting())
        {
        }

        private static ITiltOffsetProxy GetInstrumentErrorSafeCast(IInstrumentErrorProxy proxyObject)
        {
            return ITiltOffsetProxy.getTiltOffset(proxyObject);
        }
    }
}
