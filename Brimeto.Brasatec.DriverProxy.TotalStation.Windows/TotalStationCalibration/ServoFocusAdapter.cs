/*
 * Adapts the proxied servo focus interface to the driver's servo focus base class. Focus distance
 * requests reach the device only while the cached sensor reports a connected state.
 */
using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Connection;
namespace TotalStationCalibration
{
    class ServoFocusAdapter : BrasatecServoFocusBase
    {
        private readonly CachingSensor sensor;
        private readonly IBrasatecServoFocusProxy servoFocusProxy;

        public ServoFocusAdapter(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            // The connection is checked before the proxy lookup, so no proxy is obtained for a
            // disconnected sensor.
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            
            servoFocusProxy = IBrasatecServoFocusProxy.getBrasatecServoFocus(interfaceProxy);
        }

        public override void SetFocusDistance(double slopeDistance)
        {
            // Checked again on each call, because the sensor may disconnect after construction.
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // Only negative distances are rejected; zero is passed through to the proxy.
            if (slopeDistance < 0)
            {
                throw new ArgumentException("Slope distance should be greater than 0", "slopeDistance");
            }
            
            servoFocusProxy.SetFocusDistance(slopeDistance);
        }
    }
}
