/*
 * Wraps native instrument error proxies in the driver's common collimation and trunnion axis error
 * types. Each adapter converts the generic IInstrumentErrorProxy to its specific proxy interface
 * through a static helper and passes the angles it reads to its base class constructor, so the
 * adapter holds plain values, not the proxy. The two-angle adapters pass the horizontal angle
 * first and the vertical angle second.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentErrors;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    class CollimationErrorAdapter : CollimationErrorBase
    {
        /// <summary>
        /// The base call runs before any constructor body, so the conversion must sit in a static
        /// helper; it is called once per argument, which converts the same proxy twice.
        /// </summary>
        public CollimationErrorAdapter(IInstrumentErrorProxy proxyObject)
            : base(GetInstrumentErrorSafeCast(proxyObject).getHorizontalAngle(), GetInstrumentErrorSafeCast(proxyObject).getVerticalAngle())
        {
        }

        private static ICollimationErrorProxy GetInstrumentErrorSafeCast(IInstrumentErrorProxy proxyObject)
        {
            return ICollimationErrorProxy.getICollimationError(proxyObject);
        }
    }

    class OpticalCollimationErrorAdapter : OpticalCollimationError
    {
        /// <summary>
        /// Created by CorrectionValues.GetError when an IOpticalCollimationError is requested.
        /// </summary>
        public OpticalCollimationErrorAdapter(IInstrumentErrorProxy proxyObject)
            : base(GetInstrumentErrorSafeCast(proxyObject).getHorizontalAngle(), GetInstrumentErrorSafeCast(proxyObject).getVerticalAngle())
        {
        }

        private static IOpticalCollimationErrorProxy GetInstrumentErrorSafeCast(IInstrumentErrorProxy proxyObject)
        {
            return IOpticalCollimationErrorProxy.getOpticalCollimationError(proxyObject);
        }
    }

    class TrackerCollimationErrorAdapter : TrackerCollimationError
    {
        /// <summary>
        /// Created by CorrectionValues.GetError for ITrackerCollimationError requests; it reads the
        /// same two angles as the optical adapter.
        /// </summary>
        public TrackerCollimationErrorAdapter(IInstrumentErrorProxy proxyObject)
            : base(GetInstrumentErrorSafeCast(proxyObject).getHorizontalAngle(), GetInstrumentErrorSafeCast(proxyObject).getVerticalAngle())
        {
        }

        private static ITrackerCollimationErrorProxy GetInstrumentErrorSafeCast(IInstrumentErrorProxy proxyObject)
        {
            return ITrackerCollimationErrorProxy.getTrackerCollimationError(proxyObject);
        }
    }

    class GreenLaserCollimationErrorAdapter : GreenHighPowerLaserCollimationError
    {
        /// <summary>
        /// Created by CorrectionValues.GetError for IGreenHighPowerLaserCollimationError requests.
        /// </summary>
        public GreenLaserCollimationErrorAdapter(IInstrumentErrorProxy proxyObject)
            : base(GetInstrumentErrorSafeCast(proxyObject).getHorizontalAngle(), GetInstrumentErrorSafeCast(proxyObject).getVerticalAngle())
        {
        }

        private static IGreenHighPowerLaserCollimationErrorProxy GetInstrumentErrorSafeCast(IInstrumentErrorProxy proxyObject)
        {
            return IGreenHighPowerLaserCollimationErrorProxy.getGreenHighPowerLaserCollimationError(proxyObject);
        }
    }

    class TrunnionAxisErrorAdapter : TrunnionAxisError
    {
        /// <summary>
        /// Unlike the collimation adapters, it reads a single angle, so the proxy is converted only
        /// once.
        /// </summary>
        public TrunnionAxisErrorAdapter(IInstrumentErrorProxy proxyObject)
            : base(GetInstrumentErrorSafeCast(proxyObject).getAngle())
        {
        }

        private static ITrunnionAxisErrorProxy GetInstrumentErrorSafeCast(IInstrumentErrorProxy proxyObject)
        {
            return ITrunnionAxisErrorProxy.getTrunnionAxisError(proxyObject);
        }
    }
}
