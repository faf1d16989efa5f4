/*
 * Adds a Position property to the PrismIdTarget wrapper, copying horizontal and vertical angles
 * between the SDK SphericalAngles and the proxy's spherical-angles object.
 */
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace TotalStationCalibration
{
    internal class MachineControlSwitchTarget : PrismIdTarget, IBrimetoMultiTrackMachineControlSwitchToTarget
    {
        protected internal MachineControlSwitchTarget(ITargetProxy proxyObject, TargetType targetType)
            : base(proxyObject, targetType)
        {
        }

        public Brimeto.Brasatec.SphericalAngles Position
        {
            get
            {
                // get spherical angles proxy from proxy object
                var proxy = ITargetProxy.getBrimetoMultiTrackMachineControlSwitchToTarget(ProxyObject).getPosition();
                // A new SphericalAngles is built on each read, so changing it does not affect the
                // target; assign Position to apply a change.
                return new Brimeto.Brasatec.SphericalAngles(proxy.getHorizontalAngle(), proxy.getVerticalAngle());
            }
            set
            {
                // set new spherical angles proxy in proxy object
                var proxy = new Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy(value.HorizontalAngle, value.VerticalAngle);
                // Only the two angles are carried across, in either direction.
                ITargetProxy.getBrimetoMultiTrackMachineControlSwitchToTarget(ProxyObject).setPosition(proxy);
            }
        }
    }
}
