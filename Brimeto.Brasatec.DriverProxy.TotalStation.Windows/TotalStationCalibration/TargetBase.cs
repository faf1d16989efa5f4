using System.Runtime.CompilerServices;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace TotalStationCalibration
{
    /// <summary>
    /// Base for all target wrappers. Exposing the proxy through IProxyObjectHolder is what lets
    /// SetTarget hand a wrapper back to the driver.
    /// </summary>
    internal class TargetBase : ITarget, IProxyObjectHolder<ITargetProxy>
    {
        public TargetType TargetType { get; private set; }
        public ITargetProxy ProxyObject { get; private set; }

        /// <summary>
        /// Both values are fixed at construction, and state is read from the proxy on demand.
        /// </summary>
        protected TargetBase(ITargetProxy proxyObject, TargetType targetType)
        {
            TargetType = targetType;
            ProxyObject = proxyObject;
        }

        /// <summary>
        /// This method is not necessary anymore. We keep it for avoiding compile errors within existing code (without refactoring).
        /// </summary>
        public void UpdateFromProxy()
        {
        }
    }
}
