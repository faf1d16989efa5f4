/*
 * Wraps a turn-to parameter proxy as a vertical-angle parameter. Setting the angle also sends it
 * to the proxy's vertical-angle view, and UpdateFromProxy copies the device's angle back into the
 * local value.
 */
using System;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.DriverCommon.Interfaces.Servo;
namespace TotalStationCalibration
{
    class TurnToParameterAdapter : TurnToParameterVerticalAngle , IProxyObjectHolder<ITurnToParameterProxy>
    {
        private ITurnToParameterProxy proxy;
        public TurnToParameterAdapter(ITurnToParameterProxy proxyObject) : base(0.0, Math.PI, Math.PI, 2 * Math.PI)
        {
            ProxyObject = proxyObject;
        }

        public override double VerticalAngle
        {
            get { return base.VerticalAngle; }
            set
            {
                base.VerticalAngle = value;
                // The base is updated first, then the same value goes to the proxy's
                // vertical-angle view, which is looked up again on each set.
                ITurnToParameterProxy.getTurnToParameterVerticalAngle(ProxyObject).setVerticalAngle(value);
            }
        }

        public ITurnToParameterProxy ProxyObject
        {
            get { return proxy; }
            private set { proxy = value; }
        }

        public void UpdateFromProxy()
        {
            // Assigns base.VerticalAngle rather than VerticalAngle, so the value read from the
            // device is not sent back to it.
            base.VerticalAngle = ITurnToParameterProxy.getTurnToParameterVerticalAngle(ProxyObject).getVerticalAngle();
        }
    }
}
