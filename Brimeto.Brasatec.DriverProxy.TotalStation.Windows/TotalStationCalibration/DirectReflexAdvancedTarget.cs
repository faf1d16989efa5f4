/*
 * Extends the direct-reflex target with weak-signal and search-range settings. Each property reads
 * or writes straight through the advanced-target view of ProxyObject, with nothing held locally.
 */
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    class DirectReflexAdvancedTarget : DirectReflexTarget, IDirectReflexAdvancedTarget
    {
        protected internal DirectReflexAdvancedTarget(ITargetProxy proxyObject, TargetType targetType) :
            base(proxyObject, targetType) { }

        public bool UseWeakSignal
        {
            get { return directReflexAdvancedTarget.isUsingWeakSignal(); }
            set { directReflexAdvancedTarget.useWeakSignal(value); }
        }

        /// <summary>
        /// These limits are read-only values reported by the proxy; the DRSearchRangeMin and
        /// DRSearchRangeMax setters pass values on without comparing them to these limits.
        /// </summary>
        public double DRSearchRangeMinLimit
        {
            get { return directReflexAdvancedTarget.getDRSearchRangeMinLimit(); }
        }

        public double DRSearchRangeMaxLimit
        {
            get { return directReflexAdvancedTarget.getDRSearchRangeMaxLimit(); }
        }

        public double DRSearchRangeMin
        {
            get { return directReflexAdvancedTarget.getDRSearchRangeMin(); }
            set { directReflexAdvancedTarget.setDRSearchRangeMin(value); }
        }

        public double DRSearchRangeMax
        {
            get { return directReflexAdvancedTarget.getDRSearchRangeMax(); }
            set { directReflexAdvancedTarget.setDRSearchRangeMax(value); }
        }

        /// <summary>
        /// This view is fetched anew on every access rather than cached, so each property call
        /// resolves it from the current ProxyObject.
        /// </summary>
        private IDirectReflexAdvancedTargetProxy directReflexAdvancedTarget
        {
            get { return ITargetProxy.getDirectReflexAdvancedTarget(ProxyObject); }
        }
    }
}
