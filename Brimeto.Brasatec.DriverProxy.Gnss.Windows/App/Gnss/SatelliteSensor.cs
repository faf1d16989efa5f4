/*
 * Exposes a GNSS sensor's satellite functions through the .NET satellites base class by forwarding
 * each call to a satellite proxy obtained from the interface proxy. Enum values cross the boundary
 * through mapping tables, and proxy mask parameters are wrapped in adapter objects by
 * CastSatelliteMaskParameter, while SetSatelliteMask unwraps them again through
 * IProxyObjectHolder. Satellite updates arrive on a nested listener bridge, are turned into .NET
 * satellite containers and are queued as events for subscribers of SatellitesUpdate. The
 * constructor and every service method throw NotConnectedException unless the sensor is connected,
 * and the methods that change device state are serialized by one lock.
 */
namespace App.Gnss
{
    using System;
    using System.Collections.Generic;
    using System.Linq;

    using Brimeto.Brasatec;
    using Brimeto.Brasatec.Connection;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
    using Brimeto.Brasatec.Interfaces;
    using Brimeto.Brasatec.Interfaces.Gnss.Satellites;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
    using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
    using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

    /// <summary>
    /// Bridge between the .NET interface <see cref="IBrasatecSatellites"/> and the wrapper interface <see cref="IBrasatecSatellitesProxy" />.
    /// </summary>
    internal class SatelliteSensor : BrasatecSatellitesBase
    {
        /// <summary>
        /// Satellite mask parameter type mapping table.
        /// </summary>
        private class MaskParameterTypeMap : MappingTable<MaskParameterTypeMap, SatelliteMaskParameterType, SatelliteMaskParameterTypeProxy>
        {
            /// <inheritdoc />
            protected override void Fill()
            {
                // Pairs each .NET mask parameter type with its proxy counterpart; the ten pairs
                // here match the ten cases in CastSatelliteMaskParameter, so a type added in one
                // place must be added in the other.
                this.Add(SatelliteMaskParameterType.MinElevation, SatelliteMaskParameterTypeProxy.MinElevation);
                this.Add(SatelliteMaskParameterType.TrackGPS, SatelliteMaskParameterTypeProxy.TrackGPS);
                this.Add(SatelliteMaskParameterType.TrackGLONASS, SatelliteMaskParameterTypeProxy.TrackGLONASS);
                this.Add(SatelliteMaskParameterType.TrackGalileo, SatelliteMaskParameterTypeProxy.TrackGalileo);
                this.Add(SatelliteMaskParameterType.TrackBeiDou, SatelliteMaskParameterTypeProxy.TrackBeiDou);
                this.Add(SatelliteMaskParameterType.TrackQZSS, SatelliteMaskParameterTypeProxy.TrackQZSS);
                this.Add(SatelliteMaskParameterType.TrackL2C, SatelliteMaskParameterTypeProxy.TrackL2C);
                this.Add(SatelliteMaskParameterType.TrackL5, SatelliteMaskParameterTypeProxy.TrackL5);
                this.Add(SatelliteMaskParameterType.TrackSBAS, SatelliteMaskParameterTypeProxy.TrackSBAS);
                this.Add(SatelliteMaskParameterType.TrackIRNSS, SatelliteMaskParameterTypeProxy.TrackIRNSS);
            }
        }

        /// <summary>
        /// Satellite update listener bridge.
        /// </summary>
        private class SatelliteUpdateListener : ISatelliteUpdateListenerProxy, IListenerBridge<SatelliteUpdateEventArgs>
        {
            /// <inheritdoc/>
            public IEventInvokeQueue<SatelliteUpdateEventArgs> EventInvokeQueue { get; set; }

            /// <inheritdoc/>
            public EventHandler<SatelliteUpdateEventArgs> EventHandler { get; set; }

            /// <inheritdoc/>
            public override void onSatelliteUpdate(SatelliteUpdateProxy satelliteUpdate)
            {
                // Builds a fresh .NET container for each update, so every queued event carries its
                // own list of satellites.
                var satelliteContainerPc = new SatelliteContainer();

                foreach (var satellitePxy in satelliteUpdate.getSatelliteContainer().getSatellites())
                {
                    // Wraps a clone of each proxy satellite rather than the object reached through
                    // satelliteUpdate, so the ProxySatellite handed to subscribers holds its own
                    // proxy object.
                    satelliteContainerPc.Add(new ProxySatellite(satellitePxy.clone()));
                }

                // Reads the queue into a local once, so the null check and the Enqueue act on the
                // same reference even if the property is reassigned on another thread in between;
                // with no queue set, the update is dropped.
                var eventInvokeQueue = this.EventInvokeQueue;
                if (eventInvokeQueue != null)
                {
                    eventInvokeQueue.Enqueue(new SatelliteUpdateEventArgs(satelliteContainerPc));
                }
            }
        }

        /// <summary>
        /// Reference to the GNSS sensor.
        /// </summary>
        private readonly ProxyGnssSensor sensor;

        /// <summary>
        /// BRASATEC satellites proxy.
        /// </summary>
        private readonly IBrasatecSatellitesProxy brasatecSatellitesPxy;

        /// <summary>
        /// Holder for satellite update listeners.
        /// </summary>
        private readonly ListenerBridgeContainer<SatelliteUpdateEventArgs, SatelliteUpdateListener> satelliteUpdateListenerBridgeContainer;

        /// <summary>
        /// Saved satellite mask parameter list.
        /// </summary>
        private IEnumerable<ISatelliteMaskParameter> satelliteMaskParameterCollection;

        /// <summary>
        /// This lock controls access to the data structures for satellite updates objects.
        /// </summary>
        private readonly object writersLock = new object();

        #region Construction

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="proxySensor">Reference to proxy sensor.</param>
        /// <param name="interfaceProxy">BRASATEC interface proxy.</param>
        public SatelliteSensor(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            // The sensor reference is kept because every later call re-checks its connection state
            // before touching the proxy.
            this.sensor = proxySensor;

            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The satellites proxy is only obtained after the connection check, so a disconnected
            // sensor never yields a SatelliteSensor.
            this.brasatecSatellitesPxy = IBrasatecSatellitesProxy.getBrasatecSatellites(interfaceProxy);

            // Hands the proxy's add and remove listener methods to the container as delegates, so
            // the container can register and unregister SatelliteUpdateListener bridges with the
            // proxy as handlers are attached and detached.
            this.satelliteUpdateListenerBridgeContainer = new ListenerBridgeContainer<SatelliteUpdateEventArgs, SatelliteUpdateListener>(
                this.sensor,
                this.brasatecSatellitesPxy.addSatelliteUpdateListener,
                this.brasatecSatellitesPxy.removeSatelliteUpdateListener);
        }
        #endregion Construction

        #region Event passing

        /// <inheritdoc />
        public override event EventHandler<SatelliteUpdateEventArgs> SatellitesUpdate
        {
            // Event accessors delegate to the listener container and do no connection check of
            // their own.
            add { this.satelliteUpdateListenerBridgeContainer.Add(value); }
            remove { this.satelliteUpdateListenerBridgeContainer.Remove(value); }
        }

        #endregion Event passing

        #region Service methods

        /// <inheritdoc />
        public override IEnumerable<SatelliteMaskParameterType> ListSupportedSatelliteMaskParameterTypes()
        {
            // Because this method is an iterator, this check and the proxy call run only when the
            // result is first enumerated, not when the method is called.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            foreach (var satelliteMaskParameterTypePxy in this.brasatecSatellitesPxy.listSupportedSatelliteMaskParameterTypes())
            {
                // Converts each proxy type back to its .NET value through the reverse lookup of
                // the mapping table.
                yield return MaskParameterTypeMap.Map.MapValueToKey(satelliteMaskParameterTypePxy);
            }
        }

        /// <inheritdoc />
        public override ISatelliteMaskParameter CreateSatelliteMaskParameter(SatelliteMaskParameterType satelliteMaskParameterType)
        {
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // Contains enumerates the iterator above, so each call queries the proxy again for the
            // supported list, e.g. asking for TrackIRNSS on a device that lists only MinElevation
            // and TrackGPS throws here before any parameter is created.
            if (!this.ListSupportedSatelliteMaskParameterTypes().Contains(satelliteMaskParameterType))
            {
                throw new ArgumentException("Unsupported satellite mask parameter type", "satelliteMaskParameterType");
            }

            // Maps the .NET type to the proxy type, lets the proxy create the parameter, then
            // wraps the result in the matching adapter.
            return CastSatelliteMaskParameter(this.brasatecSatellitesPxy.createSatelliteMaskParameter(MaskParameterTypeMap.Map.MapKeyToValue(satelliteMaskParameterType)));
        }

        /// <summary>
        /// Cast proxy satellite mask parameter to bridge satellite mask parameter.
        /// </summary>
        /// <param name="satelliteMaskParameterProxy">Satellite mask parameter proxy.</param>
        /// <returns>Satellite mask parameter.</returns>
        private static ISatelliteMaskParameter CastSatelliteMaskParameter(ISatelliteMaskParameterProxy satelliteMaskParameterProxy)
        {
            // Picks the adapter from the type reported by the proxy object itself; a proxy type
            // outside the ten handled cases throws ArgumentOutOfRangeException.
            switch (satelliteMaskParameterProxy.getType())
            {
                case SatelliteMaskParameterTypeProxy.MinElevation:
                    return new SatelliteMaskMinElevationAdapter(satelliteMaskParameterProxy);
                case SatelliteMaskParameterTypeProxy.TrackGPS:
                    return new TrackGpsMaskParameter(satelliteMaskParameterProxy);
                case SatelliteMaskParameterTypeProxy.TrackGLONASS:
                    return new SatelliteMaskTrackGlonassAdapter(satelliteMaskParameterProxy);
                case SatelliteMaskParameterTypeProxy.TrackGalileo:
                    return new SatelliteMaskTrackGalileoAdapter(satelliteMaskParameterProxy);
                case SatelliteMaskParameterTypeProxy.TrackBeiDou:
                    return new SatelliteMaskTrackBeiDouAdapter(satelliteMaskParameterProxy);
                case SatelliteMaskParameterTypeProxy.TrackQZSS:
                    return new SatelliteMaskTrackQZSSAdapter(satelliteMaskParameterProxy);
                case SatelliteMaskParameterTypeProxy.TrackL2C:
                    return new SatelliteMaskTrackL2CAdapter(satelliteMaskParameterProxy);
                case SatelliteMaskParameterTypeProxy.TrackL5:
                    return new SatelliteMaskTrackL5Adapter(satelliteMaskParameterProxy);
                case SatelliteMaskParameterTypeProxy.TrackSBAS:
                    return new SatelliteMaskTrackSBASAdapter(satelliteMaskParameterProxy);
                case SatelliteMaskParameterTypeProxy.TrackIRNSS:
                    return new TrackIrnssMaskParameter(satelliteMaskParameterProxy);
                default:
                    throw new ArgumentOutOfRangeException("satelliteMaskParameterProxy");
            }
        }

        /// <inheritdoc />
        public override SatelliteMask GetSatelliteMask()
        {
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // Each parameter of the device's current mask is wrapped individually, so the returned
            // mask holds adapters around the proxy objects.
            var parameterPxyList = this.brasatecSatellitesPxy.getSatelliteMask().getParameters();
            var parameterPcList = new List<ISatelliteMaskParameter>();

            foreach (var parameterPxy in parameterPxyList)
            {
                parameterPcList.Add(CastSatelliteMaskParameter(parameterPxy));
            }

            return new SatelliteMask(parameterPcList);
        }

        /// <inheritdoc />
        public override void SetSatelliteMask(SatelliteMask satelliteMask)
        {
            // The lock serializes this method with the streaming and enable calls, so two writers
            // cannot interleave their proxy calls; the read methods do not take it.
            lock (this.writersLock)
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // The caller's parameter collection is kept in a field before its members are
                // checked.
                this.satelliteMaskParameterCollection = satelliteMask.Parameters;

                var satelliteMaskPxy = new SatelliteMaskProxy();
                foreach (var satelliteMaskParameter in this.satelliteMaskParameterCollection)
                {
                    // Only parameters that expose an underlying proxy object can be passed to the
                    // device; any other implementation of ISatelliteMaskParameter throws, and then
                    // setSatelliteMask is never called, so the device mask stays as it was.
                    var satelliteMaskParameterHolder = satelliteMaskParameter as IProxyObjectHolder<ISatelliteMaskParameterProxy>;
                    if (satelliteMaskParameterHolder != null)
                    {
                        satelliteMaskPxy.addParameter(satelliteMaskParameterHolder.ProxyObject);
                    }
                    else
                    {
                        throw new ArgumentException("Unknown parameter subclass", "satelliteMask");
                    }
                }

                // The whole mask is sent in one call after all parameters have been collected.
                this.brasatecSatellitesPxy.setSatelliteMask(satelliteMaskPxy);
            }
        }

        /// <inheritdoc />
        public override void StartSatelliteStreaming()
        {
            lock (this.writersLock)
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // The state moves through Starting while the proxy call runs, so observers can see
                // a start in progress.
                this.CurrentStreamingState = StreamingState.Starting;
                try
                {
                    this.brasatecSatellitesPxy.startSatelliteStreaming();
                    this.CurrentStreamingState = StreamingState.Started;
                }
                catch (Exception)
                {
                    // On failure the state returns to Stopped and the exception is rethrown
                    // unchanged, e.g. a throw from startSatelliteStreaming leaves Stopped, never
                    // Starting.
                    this.CurrentStreamingState = StreamingState.Stopped;
                    throw;
                }
            }
        }

        /// <inheritdoc />
        public override void StopSatelliteStreaming()
        {
            lock (this.writersLock)
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // Mirrors StartSatelliteStreaming: Stopping during the call, Stopped on success.
                this.CurrentStreamingState = StreamingState.Stopping;
                try
                {
                    this.brasatecSatellitesPxy.stopSatelliteStreaming();
                    this.CurrentStreamingState = StreamingState.Stopped;
                }
                catch (Exception)
                {
                    // A failed stop restores Started, since streaming is assumed to still be
                    // running, and the original exception propagates.
                    this.CurrentStreamingState = StreamingState.Started;
                    throw;
                }
            }
        }

        /// <inheritdoc />
        public override void SetSatelliteEnabled(ISatellite satellite, bool enabled)
        {
            lock (this.writersLock)
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // Only satellites that wrap a proxy object, such as the ProxySatellite instances
                // delivered in update events, can be enabled or disabled; others throw
                // ArgumentException.
                var satelliteHolder = satellite as IProxyObjectHolder<ISatelliteProxy>;
                if (satelliteHolder != null)
                {
                    this.brasatecSatellitesPxy.setSatelliteEnabled(satelliteHolder.ProxyObject, enabled);
                }
                else
                {
                    throw new ArgumentException("Unknown satellite subclass", "satellite");
                }
            }
        }

        /// <inheritdoc />
        public override IEnumerable<SatelliteType> ListSupportedSatelliteTypes()
        {
            // As an iterator, this method also defers the connection check until the result is
            // enumerated.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            var satelliteTypeVectorPxy = this.brasatecSatellitesPxy.listSupportedSatelliteTypes();
            foreach (var satelliteTypePxy in satelliteTypeVectorPxy)
            {
                // Reuses the satellite type table nested in ProxySatellite, so the types listed
                // here map the same way as the types of satellites in update events.
                yield return MappingTable<ProxySatellite.SatelliteTypeMap, SatelliteType, SatelliteTypeProxy>.Map.MapValueToKey(satelliteTypePxy);
            }
        }

        /// <inheritdoc />
        public override void ResetSatelliteTracking()
        {
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // Forwards directly to the proxy; unlike the other state-changing calls, this one does
            // not take writersLock.
            this.brasatecSatellitesPxy.resetSatelliteTracking();
        }

        #endregion Service methods
    }
}
