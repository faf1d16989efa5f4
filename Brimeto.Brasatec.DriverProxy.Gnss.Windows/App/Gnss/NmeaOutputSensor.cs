/*
 * Exposes a connected GNSS proxy sensor's NMEA output interface through the public NMEA output
 * API. The constructor rejects a disconnected sensor, obtains the NMEA output proxy from the
 * interface proxy and builds a listener container around that proxy's add and remove listener
 * methods. Handlers added to NmeaOutputEvent go through the container, and proxy callbacks become
 * NmeaOutputEventArgs that are placed on an invoke queue. The port-listing, configuring and
 * settings-creating methods each re-check the connection before calling the proxy. Ports are
 * translated between public and proxy values through a mapping table, and settings created here
 * wrap proxy settings that ConfigureNmeaOutput later unwraps.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.NMEA;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput;
namespace App.Gnss
{
    internal class NmeaOutputSensor : BrasatecNmeaOutputBetaBase
    {
        readonly ProxyGnssSensor myProxySensor;

        readonly IBrasatecNmeaOutputProxy myNmeaOutputProxy;

        INmeaOutputSettings myOutputSettings;

        /// <summary>
        /// Built with the proxy's addNmeaOutputListener and removeNmeaOutputListener, so it is the
        /// only route by which event subscriptions reach the proxy.
        /// </summary>
        ListenerBridgeContainer<NmeaOutputEventArgs, NmeaOutputListener> myNmeaOutputListenerContainer;

        #region public interface

        public NmeaOutputSensor(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
            : base()
        {
            myProxySensor = proxySensor;
            // The check runs before the proxy is fetched, so no instance is created for a sensor
            // that is not connected.
            if (myProxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            myNmeaOutputProxy = IBrasatecNmeaOutputProxy.getBrasatecNmeaOutput(interfaceProxy);
            myNmeaOutputListenerContainer = new ListenerBridgeContainer<NmeaOutputEventArgs, NmeaOutputListener>(proxySensor, myNmeaOutputProxy.addNmeaOutputListener, myNmeaOutputProxy.removeNmeaOutputListener);
        }

        public override event EventHandler<NmeaOutputEventArgs> NmeaOutputEvent
        {
            add { myNmeaOutputListenerContainer.Add(value); }
            remove { myNmeaOutputListenerContainer.Remove(value); }
        }

        #endregion public interface

        #region internal members

        /// <summary>
        /// Receives callbacks from the proxy and exposes its queue and handler through
        /// IListenerBridge properties so the bridge code can set them.
        /// </summary>
        private class NmeaOutputListener : INmeaOutputListenerProxy, IListenerBridge<NmeaOutputEventArgs>
        {
            private IEventInvokeQueue<NmeaOutputEventArgs> myEventInvokeQueue;

            private EventHandler<NmeaOutputEventArgs> myEventHandler;

            public override void onNmeaOutput(NmeaOutputProxy nmeaOuput)
            {
                // The queue is read once into a local so that it cannot become null between the
                // check and Enqueue; a callback that arrives while no queue is set is dropped.
                var queue = EventInvokeQueue;
                if (queue == null)
                {
                    return;
                }
                queue.Enqueue(new NmeaOutputEventArgs(nmeaOuput.getOutput()));
            }

            public IEventInvokeQueue<NmeaOutputEventArgs> EventInvokeQueue
            {
                get { return myEventInvokeQueue; }
                set { myEventInvokeQueue = value; }
            }

            public EventHandler<NmeaOutputEventArgs> EventHandler
            {
                get { return myEventHandler; }
                set { myEventHandler = value; }
            }
        }

        internal class NmeaDevicePortMapping : MappingTable<NmeaDevicePortMapping, NmeaDevicePort, NmeaDevicePortProxy>
        {
        }


        #endregion internal members

        public override IEnumerable<NmeaDevicePort> ListSupportedNmeaDevicePort()
        {
            if (myProxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            var nmeaDevicePortProxies = myNmeaOutputProxy.listSupportedNmeaDevicePort();
            // The proxy list is fetched now, but Select is lazy, so each port is mapped only when
            // the caller enumerates the result.
            return nmeaDevicePortProxies.Select(proxy => NmeaDevicePortMapping.Map.MapValueToKey(proxy));
        }

        public override void ConfigureNmeaOutput(INmeaOutputSettings outputSettings)
        {
            if (myProxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            myOutputSettings = outputSettings;

            // Only settings that carry a proxy object, such as those returned by
            // CreateNmeaOutputSettings, can be passed to the proxy; any other implementation
            // throws ArgumentException.
            var outputSettingsProxy = outputSettings as IProxyObjectHolder<INmeaOutputSettingsProxy>;

            if (outputSettingsProxy == null)
            {
                throw new ArgumentException(@"Unkown output setting subclass", "outputSettings");
            }
            myNmeaOutputProxy.configureNmeaOutput(outputSettingsProxy.ProxyObject);
        }

        public override INmeaOutputSettings CreateNmeaOutputSettings(NmeaDevicePort nmeaDevicePort)
        {
            INmeaOutputSettingsProxy retVal;
            if (myProxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            
            
            NmeaDevicePortProxy nmeaDevicePortProxy = NmeaDevicePortMapping.Map.MapKeyToValue(nmeaDevicePort);
            retVal = myNmeaOutputProxy.createNmeaOutputSettings(nmeaDevicePortProxy);
            // COM1 and COM2 get the serial settings wrapper, and the four Bluetooth COM2 profiles
            // get the plain proxy wrapper. Any other port throws ArgumentOutOfRangeException after
            // the proxy settings have already been created.
            switch (nmeaDevicePortProxy)
            {
                case NmeaDevicePortProxy.COM1:
                case NmeaDevicePortProxy.COM2:
                    return new SerialNmeaOutputSettings(retVal);
                case NmeaDevicePortProxy.COM2_BluetoothSPP:
                case NmeaDevicePortProxy.COM2_BluetoothA2DP:
                case NmeaDevicePortProxy.COM2_BluetoothHFP:
                case NmeaDevicePortProxy.COM2_BluetoothAVRCP:
                    return new ProxyNmeaOutputSettings(retVal);
                default:
                    throw new ArgumentOutOfRangeException();
            }
        }
    }

};
///// End of File /////
