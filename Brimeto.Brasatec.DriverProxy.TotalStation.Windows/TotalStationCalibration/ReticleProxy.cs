using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    /// <summary>
    /// The reticle illumination of the instrument through the native driver.
    /// </summary>
    internal class ReticleProxy : BrasatecReticleBase
    {
        private readonly ProxySensor proxySensor;
        private readonly IBrasatecReticleProxy reticleProxy;

        public ReticleProxy(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.proxySensor = proxySensor;
            reticleProxy = IBrasatecReticleProxy.getBrasatecReticle(interfaceProxy);
        }

        public override int GetReticleBrightness()
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            return reticleProxy.getBrightness();
        }

        public override void SetReticleBrightness(int level)
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            reticleProxy.setBrightness(level);
        }
    }
}
