/*
 * Wraps a native variable-direction joystick turn. Each horizontal or vertical speed set updates
 * the base value and is then mirrored into the native turn. Both speeds are seeded from the proxy
 * at construction, after the base constructor has received the proxy's maximum speed.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Joystick;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    internal class VariableDirectionTurn : JoystickTurnVariableDirection, IProxyObjectHolder<IJoystickTurnProxy>
    {
        public VariableDirectionTurn(IJoystickTurnProxy proxyObject) : base(IJoystickTurnProxy.getJoystickTurnVariableDirection(proxyObject).getMaximumSpeed())
        {
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        /// <inheritdoc />
        public override double HorizontalSpeed
        {
            get { return base.HorizontalSpeed; }
            set
            {
                base.HorizontalSpeed = value;
                IJoystickTurnProxy.getJoystickTurnVariableDirection(ProxyObject).setHorizontalSpeed(value);
            }
        }

        /// <inheritdoc />
        public override double VerticalSpeed
        {
            get { return base.VerticalSpeed; }
            set
            {
                base.VerticalSpeed = value;
                IJoystickTurnProxy.getJoystickTurnVariableDirection(ProxyObject).setVerticalSpeed(value);
            }
        }

        public IJoystickTurnProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // Assigning through base calls the base setters and bypasses the overrides above, so
            // reading the proxy's speeds does not send them back to it; ProxyObject must already
            // be set.
            base.HorizontalSpeed = IJoystickTurnProxy.getJoystickTurnVariableDirection(ProxyObject).getHorizontalSpeed();
            base.VerticalSpeed = IJoystickTurnProxy.getJoystickTurnVariableDirection(ProxyObject).getVerticalSpeed();
        }
    }
}
