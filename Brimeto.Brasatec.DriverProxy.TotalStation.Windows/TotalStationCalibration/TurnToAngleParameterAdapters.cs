using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon.Interfaces.Servo;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    /// <summary>
    /// Turn-to target given by horizontal and vertical angle, written through to the driver's
    /// parameter; the vertical limits are those of the vertical-angle parameter.
    /// </summary>
    class TurnToAngleParameterAdapter : TurnToParameterAngle, IProxyObjectHolder<ITurnToParameterProxy>
    {
        public TurnToAngleParameterAdapter(ITurnToParameterProxy proxyObject) : base(0.0, Math.PI, Math.PI, 2 * Math.PI)
        {
            ProxyObject = proxyObject;
        }

        public override SphericalAngles Angles
        {
            get { return base.Angles; }
            set
            {
                base.Angles = value;
                ITurnToParameterProxy.getTurnToParameterAngle(ProxyObject).setAngles(new SphericalAnglesProxy(value.HorizontalAngle, value.VerticalAngle));
            }
        }

        public ITurnToParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            SphericalAnglesProxy angles = ITurnToParameterProxy.getTurnToParameterAngle(ProxyObject).getAngles();
            base.Angles = new SphericalAngles(angles.getHorizontalAngle(), angles.getVerticalAngle());
        }
    }

    /// <summary>
    /// Turn-to target given by the horizontal angle alone, written through to the driver.
    /// </summary>
    class TurnToHorizontalAngleParameterAdapter : TurnToParameterHorizontalAngle, IProxyObjectHolder<ITurnToParameterProxy>
    {
        public TurnToHorizontalAngleParameterAdapter(ITurnToParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
        }

        public override double HorizontalAngle
        {
            get { return base.HorizontalAngle; }
            set
            {
                base.HorizontalAngle = value;
                ITurnToParameterProxy.getTurnToParameterHorizontalAngle(ProxyObject).setHorizontalAngle(value);
            }
        }

        public ITurnToParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            base.HorizontalAngle = ITurnToParameterProxy.getTurnToParameterHorizontalAngle(ProxyObject).getHorizontalAngle();
        }
    }
}
