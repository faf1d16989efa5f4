/*
 * Presents a driver-side motion-state proxy as a PositioningParameterMotionState. Construction
 * reads the supported states and the current state from the proxy. Each State assignment is stored
 * locally and then forwarded to the proxy. MotionStateMap converts between MotionState and
 * MotionStateProxy values in both directions.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace App.Gnss
{
    internal class PositioningMotionState : PositioningParameterMotionState, IProxyObjectHolder<IPositioningParameterProxy>
    {
        #region MappingTable subclass

        /// <summary>
        /// Pairs three MotionState values with their proxy counterparts; MapKeyToValue converts
        /// local to proxy, and MapValueToKey converts proxy to local.
        /// </summary>
        internal class MotionStateMap : MappingTable<MotionStateMap, MotionState, MotionStateProxy>
        {
            protected override void Fill()
            {
                Add(MotionState.MS_Roving, MotionStateProxy.MS_Roving);
                Add(MotionState.MS_Static, MotionStateProxy.MS_Static);
                Add(MotionState.MS_PoleTipStatic, MotionStateProxy.MS_PoleTipStatic);
            }
        }

        #endregion

        #region constructor

        private static IEnumerable<MotionState> getProxyValues(IPositioningParameterMotionStateProxy parameterProxy)
        {
            foreach (var proxyObservation in parameterProxy.listSupportedMotionStates())
            {
                yield return MotionStateMap.Map.MapValueToKey(proxyObservation);
            }
        }

        /// <summary>
        /// ProxyObject is still unset while the base constructor runs, so the supported list comes
        /// from the argument, and ToArray forces the lazy translation at that point.
        /// </summary>
        public PositioningMotionState(IPositioningParameterProxy proxyObject)
            : base(getProxyValues(IPositioningParameterProxy.getPositioningParameterMotionState(proxyObject)).ToArray())
        {
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        #endregion

        #region PositioningParameterMotionState implementation

        public override MotionState State
        {
            get => base.State;
            set
            {
                base.State = value;
                InternalProxy.setState(MotionStateMap.Map.MapKeyToValue(value));
            }
        }

        #endregion

        #region IProxyObjectHolder<IPositioningParameterProxy> implementation

        public IPositioningParameterProxy ProxyObject { get; set; }

        public void UpdateFromProxy()
        {
            // Writes base.State rather than State, so refreshing from the proxy never sends the
            // value back through setState.
            base.State = MotionStateMap.Map.MapValueToKey(InternalProxy.getState());
        }
        #endregion

        #region private
        /// <summary>
        /// Resolved from ProxyObject on every access, and ProxyObject has a public setter, so
        /// assigning a new holder redirects later reads and writes.
        /// </summary>
        private IPositioningParameterMotionStateProxy InternalProxy => IPositioningParameterProxy.getPositioningParameterMotionState(ProxyObject);
        #endregion
    }
}
