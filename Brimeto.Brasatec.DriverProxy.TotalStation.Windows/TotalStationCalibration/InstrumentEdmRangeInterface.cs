/*
 * Wraps the native instrument EDM range proxy for the total station driver. The constructor
 * refuses to build unless the sensor is connected. GetInstrumentEdmRange reads the range through
 * the proxy on each call and narrows it to the total-station form to obtain its minimum and
 * maximum.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.InstrumentEdmRange;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentEdmRange;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.InstrumentEdmRange;

namespace TotalStationCalibration
{
    internal class InstrumentEdmRangeInterface : BrasatecInstrumentEdmRangeBase
    {
        private readonly ProxySensor proxySensor;
        private readonly IBrasatecInstrumentEdmRangeProxy instrumentEdmRangeProxy;

        public InstrumentEdmRangeInterface(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.proxySensor = proxySensor;
            if (this.proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            instrumentEdmRangeProxy = IBrasatecInstrumentEdmRangeProxy.getInstrumentEdmRange(interfaceProxy);
        }

        public override IInstrumentEdmRange GetInstrumentEdmRange()
        {
            // NaN stays in place when the range proxy is not a total-station range, so the caller
            // gets a range object whose minimum and maximum are both NaN rather than null.
            double minimum = double.NaN;
            double maximum = double.NaN;

            IInstrumentEdmRangeProxy instrumentRange = instrumentEdmRangeProxy.getInstrumentEdmRange();
            if (instrumentRange == null)
            {
                // Null here, unlike the NaN case below, means the proxy returned no range at all.
                return null;
            }

            var instrumentEdmRangeTotalStationProxy = IInstrumentEdmRangeTotalStationProxy.getInstrumentEdmRangeTotalStation(instrumentRange);
            if (instrumentEdmRangeTotalStationProxy != null)
            {
                minimum = instrumentEdmRangeTotalStationProxy.getEdmRangeMinimum();
                maximum = instrumentEdmRangeTotalStationProxy.getEdmRangeMaximum();
            }

            return new InstrumentEdmRangeTotalStation(minimum, maximum);
        }
    }
}
