/*
 * Gives SDK callers access to a total station's target settings by forwarding each request to a
 * targets proxy taken from the interface proxy, translating between SDK enums and proxy enums.
 * Every target the proxy returns, whether fetched, created or delivered in a change notification,
 * passes through WrapTarget, which picks the SDK wrapper class from the mapped type. SetTarget
 * goes the other way and unwraps the proxy object held by such a wrapper. The sensor's connection
 * state is checked before each proxy call.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.DriverProxy.Scanner.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace TotalStationCalibration
{
    internal class BrasatecTargets : BrasatecTargetsBase
    {
        #region private attributes
        /// <summary>
        /// Supplies the connection state checked before each proxy call, and is also handed to the
        /// listener container.
        /// </summary>
        private readonly CachingSensor sensor;
        /// <summary>
        /// Fetched once in the constructor; all target reads, writes and creations go through it.
        /// </summary>
        private readonly IBrasatecTargetsProxy targetsProxy;
        /// <summary>
        /// Tracks TargetChanged subscribers. It is given the sensor and the proxy's add and remove
        /// listener methods as delegates, and its listener type is the nested
        /// TargetChangedListener.
        /// </summary>
        private readonly ListenerBridgeContainer<TargetChangedEventArgs, TargetChangedListener> targetChangedListeners;
        #endregion

        public BrasatecTargets(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            // Checked before the targets proxy is fetched, so a disconnected sensor fails with
            // NotConnectedException before any proxy or listener container exists.
            if (sensor.ConnectionState != ConnectionState.Connected) throw new NotConnectedException();
            targetsProxy = IBrasatecTargetsProxy.getBrasatecTargets(interfaceProxy);

            targetChangedListeners = new ListenerBridgeContainer<TargetChangedEventArgs, TargetChangedListener>(sensor, targetsProxy.addTargetChangedListener, targetsProxy.removeTargetChangedListener);
        }

        public override event EventHandler<TargetChangedEventArgs> TargetChanged
        {
            add { targetChangedListeners.Add(value); }
            remove { targetChangedListeners.Remove(value); }
        }

        public override IEnumerable<TargetType> ListSupportedTargetTypes()
        {
            if (sensor.ConnectionState != ConnectionState.Connected) throw new NotConnectedException();
            TargetTypeVector proxy = targetsProxy.listSupportedTargetTypes();
            // Select is deferred, so the vector is read from the proxy now, but each value is
            // mapped to its SDK TargetType only when the caller enumerates.
            return proxy.Select(targetTypeProxy => TargetTypeMapping.Map.MapValueToKey(targetTypeProxy));
        }

        public override ITarget GetTarget()
        {
            if (sensor.ConnectionState != ConnectionState.Connected) throw new NotConnectedException();
            // Wrapped anew on every call, so two calls return distinct wrapper instances.
            return WrapTarget(targetsProxy.getCurrentTarget());
        }

        public override void SetTarget(ITarget target)
        {
            if (sensor.ConnectionState != ConnectionState.Connected) throw new NotConnectedException();
            // Must come before the cast: null as IProxyObjectHolder is also null, so without this
            // check a null target would be reported as an unknown subclass.
            if (target == null) throw new ArgumentNullException("target");

            // Only targets that carry a proxy object, such as those built on TargetBase, can be
            // set; any other ITarget implementation is rejected.
            var targetProxyObjectHolder = target as IProxyObjectHolder<ITargetProxy>;
            if (targetProxyObjectHolder == null) throw new ArgumentException("Unknown Target subclass", "target");
            targetsProxy.setTarget(targetProxyObjectHolder.ProxyObject);
        }

        public override ITarget CreateTarget(TargetType targetType)
        {
            if (sensor.ConnectionState != ConnectionState.Connected) throw new NotConnectedException();
            // The result goes through WrapTarget, so the returned class follows the type the proxy
            // reports for the new target.
            var proxy = targetsProxy.createTarget(TargetTypeMapping.Map.MapKeyToValue(targetType));
            return WrapTarget(proxy);
        }

        /// <summary>
        /// Creates a new BRASATEC Driver Target and encapsulates the given proxy target object.
        /// </summary>
        /// <param name="targetProxy">the proxy target object to encapsulate</param>
        /// <returns>a new BRASATEC Driver Target instance of the corresponding target sub class</returns>
        /// <exception cref="ArgumentOutOfRangeException">if targetType of given target has no corresponding target implementation</exception>
        private static ITarget WrapTarget(ITargetProxy targetProxy)
        {
            // The type is read from the proxy itself; for example, a proxy reporting TT_PrismId
            // maps to TargetType.PrismId and yields a PrismIdTarget. The method is static so the
            // nested listener can use it.
            var targetType = TargetTypeMapping.Map.MapValueToKey(targetProxy.getTargetType());
            // The cases cover the same 24 types that TargetTypeMapping registers. A new type needs
            // both a Fill entry and a case here, since a mapped type without a case reaches the
            // default throw.
            switch (targetType)
            {
                case TargetType.DirectReflex: return new DirectReflexTarget(targetProxy, targetType);
                case TargetType.DirectReflexHighPowerLaser: return new DirectReflexHighPowerLaserTarget(targetProxy, targetType);
                case TargetType.DirectReflexAdvanced: return new DirectReflexAdvancedTarget(targetProxy, targetType);
                case TargetType.Prism: return new PrismTarget(targetProxy, targetType);
                case TargetType.PrismId: return new PrismIdTarget(targetProxy, targetType);
                case TargetType.PrismAdvanced: return new PrismAdvancedTarget(targetProxy, targetType);
                case TargetType.Brimeto360: return new Brimeto360Target(targetProxy, targetType);
                case TargetType.Brimeto360Passive: return new Brimeto360PassiveTarget(targetProxy, targetType);
                case TargetType.BrimetoMultiTrack: return new MultiTrackTarget(targetProxy, targetType);
                case TargetType.BrimetoMultiTrackPassive: return new PassiveMultiTrackPrismTarget(targetProxy, targetType);
                case TargetType.BrimetoMultiTrackMachineControl: return new MachineControlTarget(targetProxy, targetType);
                case TargetType.BrimetoMultiTrackMachineControlSwitchToTarget: return new MachineControlSwitchTarget(targetProxy, targetType);
                case TargetType.PrismFinelock: return new PrismFinelockTarget(targetProxy, targetType);
                case TargetType.PrismFinelockLongRange: return new PrismFinelockLongRangeTarget(targetProxy, targetType);
                case TargetType.PrismLongRange: return new PrismLongRangeTarget(targetProxy, targetType);
                case TargetType.GreenHighPowerLaser: return new GreenHighPowerLaserTarget(targetProxy, targetType);
                case TargetType.BrimetoActiveTrack360: return new BrimetoActiveTrack360Target(targetProxy, targetType);
                case TargetType.PrismWithSize: return new PrismWithSizeTarget(targetProxy, targetType);
                case TargetType.ReflectiveFoilSticker: return new ReflectiveFoilStickerTarget(targetProxy, targetType);
                case TargetType.CateyeSticker: return new CateyeStickerTarget(targetProxy, targetType);
                case TargetType.Prism360Degree: return new Prism360DegreeTarget(targetProxy, targetType);
                case TargetType.Cateye360Degree: return new Cateye360DegreeTarget(targetProxy, targetType);
                case TargetType.ImitationTarget: return new ImitationTarget(targetProxy, targetType);
                case TargetType.InstrumentTarget: return new InstrumentPrismTarget(targetProxy, targetType);
                default: throw new ArgumentOutOfRangeException();
            }
        }

        #region Hilfsklassen

        /// <summary>
        /// Pairs each SDK TargetType with its proxy value, one pair per type. MapKeyToValue is used
        /// for calls into the proxy, and MapValueToKey is used for values read back.
        /// </summary>
        private class TargetTypeMapping : MappingTable<TargetTypeMapping, TargetType, TargetTypeProxy>
        {
            protected override void Fill()
            {
                Add(TargetType.DirectReflex, TargetTypeProxy.TT_DirectReflex);
                Add(TargetType.BrimetoMultiTrack, TargetTypeProxy.TT_BrimetoMultiTrack);
                Add(TargetType.DirectReflexAdvanced, TargetTypeProxy.TT_DirectReflexAdvanced);
                Add(TargetType.DirectReflexHighPowerLaser, TargetTypeProxy.TT_DirectReflexHighPowerLaser);
                Add(TargetType.PrismLongRange, TargetTypeProxy.TT_PrismLongRange);
                Add(TargetType.BrimetoMultiTrackMachineControlSwitchToTarget, TargetTypeProxy.TT_BrimetoMultiTrackMachineControlSwitchToTarget);
                Add(TargetType.GreenHighPowerLaser, TargetTypeProxy.TT_GreenHighPowerLaser);
                Add(TargetType.Brimeto360, TargetTypeProxy.TT_Brimeto360);
                Add(TargetType.CateyeSticker, TargetTypeProxy.TT_CateyeSticker);
                Add(TargetType.Prism, TargetTypeProxy.TT_Prism);
                Add(TargetType.Brimeto360Passive, TargetTypeProxy.TT_Brimeto360Passive);
                Add(TargetType.PrismFinelock, TargetTypeProxy.TT_PrismFinelock);
                Add(TargetType.ImitationTarget, TargetTypeProxy.TT_ImitationTarget);
                Add(TargetType.PrismId, TargetTypeProxy.TT_PrismId);
                Add(TargetType.BrimetoActiveTrack360, TargetTypeProxy.TT_BrimetoActiveTrack360);
                Add(TargetType.PrismFinelockLongRange, TargetTypeProxy.TT_PrismFinelockLongRange);
                Add(TargetType.Cateye360Degree, TargetTypeProxy.TT_Cateye360Degree);
                Add(TargetType.ReflectiveFoilSticker, TargetTypeProxy.TT_ReflectiveFoilSticker);
                Add(TargetType.PrismWithSize, TargetTypeProxy.TT_PrismWithSize);
                Add(TargetType.Prism360Degree, TargetTypeProxy.TT_Prism360Degree);
                Add(TargetType.BrimetoMultiTrackPassive, TargetTypeProxy.TT_BrimetoMultiTrackPassive);
                Add(TargetType.BrimetoMultiTrackMachineControl, TargetTypeProxy.TT_BrimetoMultiTrackMachineControl);
                Add(TargetType.PrismAdvanced, TargetTypeProxy.TT_PrismAdvanced);
                Add(TargetType.InstrumentTarget, TargetTypeProxy.TT_InstrumentTarget);
            }
        }

        /// <summary>
        /// Receives the proxy's target-change callbacks and only enqueues an SDK event on
        /// EventInvokeQueue; it never calls EventHandler itself.
        /// </summary>
        private class TargetChangedListener : ITargetChangedListenerProxy, IListenerBridge<TargetChangedEventArgs>
        {
            public IEventInvokeQueue<TargetChangedEventArgs> EventInvokeQueue { get; set; }

            public EventHandler<TargetChangedEventArgs> EventHandler { get; set; }

            public override void targetChanged(TargetChangedEventProxy arg0)
            {
                // Read once into a local, so the null check and the Enqueue use the same queue
                // even if the property is reassigned in between.
                var queue = EventInvokeQueue;

                // With no queue set, the notification is dropped and its target is not wrapped.
                if (queue == null) return;

                // Subscribers receive the same wrapper classes that GetTarget returns.
                queue.Enqueue(new TargetChangedEventArgs(WrapTarget(arg0.getTarget())));
            }
        }

        #endregion
    }
}
