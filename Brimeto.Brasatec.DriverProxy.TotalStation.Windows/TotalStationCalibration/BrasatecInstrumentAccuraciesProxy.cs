/*
 * Reads the instrument's accuracy figures from a native accuracies proxy and returns them as an
 * InstrumentAccuracyTotalStation. The constructor requires a connected sensor. GetAccuracy returns
 * null when the proxy yields no accuracy; otherwise it fills the four values from a total-station
 * view of that accuracy.
 */
using System.Runtime.CompilerServices;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.InstrumentAccuracies;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentAccuracies;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.InstrumentAccuracies;

namespace TotalStationCalibration
{
    internal class SensorInstrumentAccuracies : BrasatecInstrumentAccuraciesBase
    {
        private readonly ProxySensor sensor;
        private readonly IBrasatecInstrumentAccuraciesProxy accuraciesProxy;

        public SensorInstrumentAccuracies(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            accuraciesProxy = IBrasatecInstrumentAccuraciesProxy.getInstrumentAccuracies(interfaceProxy);
        }

        public override IInstrumentAccuracy GetAccuracy()
        {
            var anyDeviceProxy = accuraciesProxy.getAccuracy();
            if (anyDeviceProxy == null)
            {
                return null;
            }

            // All four values start as NaN and are replaced only when the device accuracy can be
            // viewed as a total-station accuracy. For example, if
            // getInstrumentAccuracyTotalStation returns null, the result is
            // InstrumentAccuracyTotalStation(NaN, NaN, NaN, NaN) rather than null.
            var verticalAngleAccuracy = double.NaN;
            var edmAdditionConstant = double.NaN;
            var edmScaleFactor = double.NaN;
            var horizontalAngleAccuracy = double.NaN;
            var instrumentAccuracyTotalStationProxy =
                IInstrumentAccuracyTotalStationProxy.getInstrumentAccuracyTotalStation(anyDeviceProxy);
            if (instrumentAccuracyTotalStationProxy != null)
            {
                verticalAngleAccuracy = instrumentAccuracyTotalStationProxy.getVerticalAngleAccuracy();
                edmAdditionConstant = instrumentAccuracyTotalStationProxy.getEDMAccuracyAdditionConstant();
                edmScaleFactor = instrumentAccuracyTotalStationProxy.getEDMAccuracyScaleFactor();
                horizontalAngleAccuracy = instrumentAccuracyTotalStationProxy.getHorizontalAngleAccuracy();
            }

            // The constructor takes horizontal accuracy first, then vertical accuracy, the EDM
            // addition constant and the EDM scale factor. This order differs from the order of the
            // reads above.
            return new InstrumentAccuracyTotalStation(horizontalAngleAccuracy, verticalAngleAccuracy,
                edmAdditionConstant, edmScaleFactor);
        }
    }
}
