/*
 * Passes laser plummet brightness reads and writes straight through to the native plummet proxy,
 * checking before each call that the sensor is still connected. The constructor only obtains the
 * proxy.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    internal class LaserPlummetInterface : BrasatecLaserPlummetBase
    {
        private readonly ProxySensor proxySensor;
        private readonly IBrasatecLaserPlummetProxy laserPlummetProxy;

        public LaserPlummetInterface(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.proxySensor = proxySensor;
            laserPlummetProxy = IBrasatecLaserPlummetProxy.getBrasatecLaserPlummet(interfaceProxy);
        }

        public override int GetBrightness()
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The value comes back from the proxy unchanged, with no range applied on this side,
            // and SetBrightness likewise forwards its argument as given.
            return laserPlummetProxy.getBrightness();
        }

        public override void SetBrightness(int brightness)
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            laserPlummetProxy.setBrightness(brightness);
        }
    }
}
