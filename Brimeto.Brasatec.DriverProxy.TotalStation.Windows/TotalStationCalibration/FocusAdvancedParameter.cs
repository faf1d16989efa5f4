using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServoFocusAdvanced;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    /// <summary>
    /// The focus motor position of the advanced servo focus, in steps within the driver's range; a
    /// new position is written through to the driver.
    /// </summary>
    class FocusAdvancedParameter : ServoFocusPositionSteps, IProxyObjectHolder<IServoFocusAdvancedParameterProxy>
    {
        public FocusAdvancedParameter(IServoFocusAdvancedParameterProxy proxyObject)
            : base(GetPositionProxy(proxyObject).getPositionStep(), GetPositionProxy(proxyObject).getMinimumPositionStep(), GetPositionProxy(proxyObject).getMaximumPositionStep())
        {
            ProxyObject = proxyObject;
        }

        public override int PositionSteps
        {
            get { return base.PositionSteps; }
            set
            {
                base.PositionSteps = value;
                GetPositionProxy(ProxyObject).setPositionStep(value);
            }
        }

        private static IServoFocusAdvancedParameterPositionStepProxy GetPositionProxy(IServoFocusAdvancedParameterProxy proxyObject)
        {
            return IServoFocusAdvancedParameterProxy.getServoFocusAdvancedParameterPositionStep(proxyObject);
        }

        public IServoFocusAdvancedParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            base.PositionSteps = GetPositionProxy(ProxyObject).getPositionStep();
        }
    }
}
