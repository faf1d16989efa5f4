/*
 * Adds a read-only laser offset to the direct-reflex target, read from the high-power-laser view
 * of ProxyObject each time it is requested.
 */
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    class DirectReflexHighPowerLaserTarget : DirectReflexTarget, IDirectReflexHighPowerLaserTarget
    {
        protected internal DirectReflexHighPowerLaserTarget(ITargetProxy proxyObject, TargetType targetType) : 
            base(proxyObject, targetType) {}

        public double LaserOffset
        {
            get { return ITargetProxy.getDirectReflexHighPowerLaserTarget(ProxyObject).getLaserOffset(); }
        }
    }
}
