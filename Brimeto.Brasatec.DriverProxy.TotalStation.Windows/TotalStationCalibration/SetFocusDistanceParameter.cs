using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServoFocusAdvanced;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    /// <summary>
    /// The focus distance parameter of the advanced servo focus, kept in step with the driver's
    /// parameter: a new distance is written through to the driver.
    /// </summary>
    class SetFocusDistanceParameter : ServoFocusDistanceMeters, IProxyObjectHolder<IServoFocusAdvancedParameterProxy>
    {
        public SetFocusDistanceParameter(IServoFocusAdvancedParameterProxy proxyObject)
            : base(GetDistanceProxy(proxyObject).getDistanceMeters())
        {
            ProxyObject = proxyObject;
        }

        public override double DistanceMeters
        {
            get { return base.DistanceMeters; }
            set
            {
                base.DistanceMeters = value;
                GetDistanceProxy(ProxyObject).setDistanceMeters(value);
            }
        }

        private static IServoFocusAdvancedParameterDistanceMetersProxy GetDistanceProxy(IServoFocusAdvancedParameterProxy proxyObject)
        {
            return IServoFocusAdvancedParameterProxy.getServoFocusAdvancedParameterDistanceMeters(proxyObject);
        }

        public IServoFocusAdvancedParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            base.DistanceMeters = GetDistanceProxy(ProxyObject).getDistanceMeters();
        }
    }
}
