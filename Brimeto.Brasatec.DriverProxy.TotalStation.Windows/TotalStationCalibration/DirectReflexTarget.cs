/*
 * Exposes laser-pointer support and on/off state for a direct-reflex target. Every access
 * re-fetches the direct-reflex view of ProxyObject and calls it, with no caching or connection
 * check.
 */
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    class DirectReflexTarget : TargetBase, IDirectReflexTarget
    {
        protected internal DirectReflexTarget(ITargetProxy proxyObject, TargetType targetType) :    
            base(proxyObject, targetType) { }

        public bool UseLaserPointer
        {
            // The setter does not consult IsLaserSupported first; the value goes straight to the
            // proxy.
            get { return ITargetProxy.getDirectReflexTarget(ProxyObject).getLaserPointerActive(); }
            set { ITargetProxy.getDirectReflexTarget(ProxyObject).setLaserPointerActive(value); }
        }

        public bool IsLaserSupported
        {
            get { return ITargetProxy.getDirectReflexTarget(ProxyObject).getLaserPointerSupported(); }
        }
    }
}
