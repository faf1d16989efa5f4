/*
 * Reads and writes the instrument's horizontal angle offset by forwarding to a native adjustment
 * proxy. Each call refuses to run unless the sensor reports Connected. The constructor takes the
 * proxy without checking the connection, so the check happens on every call.
 */
using System.Runtime.CompilerServices;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    internal class HorizontalAngleAdjuster : BrasatecHorizontalAngleAdjustmentBase
    {
        private readonly ProxySensor sensor;
        private readonly IBrasatecHorizontalAngleAdjustmentProxy horizontalAngleAdjustmentProxy;

        public HorizontalAngleAdjuster(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            horizontalAngleAdjustmentProxy = IBrasatecHorizontalAngleAdjustmentProxy.getBrasatecHorizontalAngleAdjustment(interfaceProxy);
        }

        public override double GetHorizontalAngleOffset()
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            return this.horizontalAngleAdjustmentProxy.getHorizontalAngleOffset();
        }

        /// <summary>
        /// The offset is passed to the proxy unchanged; this wrapper does no range check or unit
        /// conversion.
        /// </summary>
        public override void SetHorizontalAngleOffset(double horizontalAngleOffset)
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            horizontalAngleAdjustmentProxy.setHorizontalAngleOffset(horizontalAngleOffset);
        }
    }
}
