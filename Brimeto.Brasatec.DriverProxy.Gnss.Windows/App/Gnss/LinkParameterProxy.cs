/*
 * Links each kind of RTK link parameter settings to a driver-side ILinkParameterProxy, which every
 * class stores and exposes through ProxyObject. For settings that can change, each overridden
 * setter first stores the value in the base class and then pushes it to the matching settings
 * object on the proxy. UpdateFromProxy does the reverse and pulls the driver's current values into
 * the base class. The radio classes give their base constructor a channel scan delegate that calls
 * the driver, and the internet class passes the driver's link error callbacks on as a
 * ConnectionLost event.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
    class ExternalRadioLinkParameters :
        LinkParameterExternalRadioSettings, IProxyObjectHolder<ILinkParameterProxy>
    {
        private ILinkParameterProxy m_proxyObject;

        /// <summary>
        /// The scan delegate is needed by the base constructor before any field of this object is
        /// assigned, and an initializer cannot reference this, so a RadioScanner holding its own
        /// copy of the proxy supplies the delegate.
        /// </summary>
        public ExternalRadioLinkParameters(ILinkParameterProxy proxyObject)
            : base(new RadioScanner { proxy = proxyObject }.Scan)
        {
            m_proxyObject = proxyObject;
            // Loads the driver's serial settings, so the getters report its values from the start.
            UpdateFromProxy();
        }

        /// <summary>
        /// Scans the radio channels with the given serial settings of the external radio.
        /// </summary>
        private sealed class RadioScanner
        {
            public ILinkParameterProxy proxy;

            /// <summary>
            /// Builds a new list on each call by copying the id, frequency and in-use flag of every
            /// channel the driver reports. Before the scan, the managed Parity is translated to the
            /// driver's ParityProxy through the parity mapping table.
            /// </summary>
            internal IEnumerable<IRadioChannel> Scan(int port, int baudRate, int dataBits, int stopBits, Parity parity)
            {
                var channels = new List<IRadioChannel>();
                foreach (IRadioChannelProxy channel in ILinkParameterProxy.getLinkParameterExternalRadioSettings(proxy).scanForChannels(port, baudRate, dataBits, stopBits, MappingTable<ParityMap, Parity, ParityProxy>.Map.MapKeyToValue(parity)))
                {
                    channels.Add(new RadioChannel(channel.getId(), channel.getFrequency(), channel.getInUse()));
                }
                return channels;
            }
        }
        public override int BaudRate
        {
            get
            {
                return base.BaudRate;
            }

            set
            {
                // The value is stored in the base class and then forwarded to the driver's
                // external radio settings. DataBits, Parity, Port and StopBits follow the same
                // order.
                base.BaudRate = value;
                this.LinkParameterExternalRadioSettings.setBaudRate(value);
            }
        }

        public override int ChannelId
        {
            get
            {
                return base.ChannelId;
            }

            set
            {
                // Unlike the serial settings, the channel id is kept only in the base class. It is
                // not sent to the driver and is not reloaded by UpdateFromProxy.
                base.ChannelId = value;
            }
        }

        public override int DataBits
        {
            get
            {
                return base.DataBits;
            }

            set
            {
                base.DataBits = value;
                this.LinkParameterExternalRadioSettings.setDataBits(value);
            }
        }

        public override Parity Parity
        {
            get
            {
                return base.Parity;
            }

            set
            {
                base.Parity = value;
                // Uses the same mapping table that UpdateFromProxy uses in the other direction.
                this.LinkParameterExternalRadioSettings.setParity(MappingTable<ParityMap, Parity, ParityProxy>.Map.MapKeyToValue(value));
            }
        }

        public override int Port
        {
            get
            {
                return base.Port;
            }

            set
            {
                base.Port = value;
                this.LinkParameterExternalRadioSettings.setPort(value);
            }
        }

        public override int StopBits
        {
            get
            {
                return base.StopBits;
            }

            set
            {
                base.StopBits = value;
                this.LinkParameterExternalRadioSettings.setStopBits(value);
            }
        }

        /// <summary>
        /// Asks the proxy for its external radio settings on every access instead of caching them,
        /// so each setter and UpdateFromProxy uses whatever object the proxy returns at that
        /// moment.
        /// </summary>
        private ILinkParameterExternalRadioSettingsProxy LinkParameterExternalRadioSettings
        {
            get
            {
                return ILinkParameterProxy.getLinkParameterExternalRadioSettings(this.ProxyObject);
            }
        }

        public ILinkParameterProxy ProxyObject
        {
            get
            {
                return this.m_proxyObject;
            }

            private set
            {
                this.m_proxyObject = value;
            }
        }
    /// <summary>
    /// Writes through base rather than through the overridden properties, so values just read from
    /// the driver are not sent straight back to it.
    /// </summary>
    public void UpdateFromProxy()
        {
            base.BaudRate = this.LinkParameterExternalRadioSettings.getBaudRate();
            base.DataBits = this.LinkParameterExternalRadioSettings.getDataBits();
            // MapValueToKey is the inverse of the MapKeyToValue calls in the Parity setter and the
            // scanner.
            base.Parity = MappingTable<ParityMap, Parity, ParityProxy>.Map.MapValueToKey(this.LinkParameterExternalRadioSettings.getParity());
            base.Port = this.LinkParameterExternalRadioSettings.getPort();
            base.StopBits = this.LinkParameterExternalRadioSettings.getStopBits();
        }
    }

    class InternetLinkParameters :
        LinkParameterControllerInternetSettings, IProxyObjectHolder<ILinkParameterProxy>
    {
        private ITCPCommunicator m_communicator;
        private ITCPCommunicatorProxy m_communicatorProxy;
        private readonly ListenerBridgeContainer<EventArgs, ConnectionLostListener> m_linkErrorListenerBridge;
        private ILinkParameterProxy m_proxyObject;

        /// <summary>
        /// ProxyObject must be assigned first, because the add and remove methods handed to the
        /// listener bridge are taken from the proxy's internet settings.
        /// </summary>
        public InternetLinkParameters(ProxySensor proxySensor, ILinkParameterProxy proxyObject) : base(true)
        {
            this.ProxyObject = proxyObject;
            this.m_linkErrorListenerBridge = new ListenerBridgeContainer<EventArgs, ConnectionLostListener>(proxySensor, ILinkParameterProxy.getLinkParameterControllerInternetSettings(this.ProxyObject).addLinkErrorListener, ILinkParameterProxy.getLinkParameterControllerInternetSettings(this.ProxyObject).removeLinkErrorListener);
        }
        public override ITCPCommunicator Communicator
        {
            get { return this.m_communicator; }
            set
            {
                // A null communicator is ignored, and the previous communicator and its wrapper
                // stay in place.
                if (value == null)
                {
                    return;
                }
                this.m_communicator = value;
                // Each new communicator is wrapped in its own TCPCommunicatorProxy, and that
                // wrapper is what the driver receives. The wrapper is kept in a field alongside
                // the managed communicator.
                this.m_communicatorProxy = new TCPCommunicatorProxy(value);
                ILinkParameterProxy.getLinkParameterControllerInternetSettings(this.ProxyObject).setCommunicator(this.m_communicatorProxy);
            }
        }

        public override void ReconnectLink()
        {
            // Goes straight to the driver and changes no state in this object.
            ILinkParameterProxy.getLinkParameterControllerInternetSettings(this.ProxyObject).reconnectLink();
        }

        public override event EventHandler<EventArgs> ConnectionLost
        {
            // Subscriptions go through the bridge container, which was built with the driver's
            // addLinkErrorListener and removeLinkErrorListener methods.
            add { this.m_linkErrorListenerBridge.Add(value); }
            remove { this.m_linkErrorListenerBridge.Remove(value); }
        }

        public ILinkParameterProxy ProxyObject
        {
            get
            {
                return this.m_proxyObject;
            }

            private set
            {
                this.m_proxyObject = value;
            }
        }

        public void UpdateFromProxy()
        {
            // Not needed for LinkParameterControllerInternetSettings
        }

        /// <summary>
        /// Receives the driver's connection lost callback and turns it into a queued ConnectionLost
        /// event with empty arguments.
        /// </summary>
        private class ConnectionLostListener : ILinkErrorListenerProxy, IListenerBridge<EventArgs>
        {
            public IEventInvokeQueue<EventArgs> EventInvokeQueue { get; set; }

            public EventHandler<EventArgs> EventHandler { get; set; }

            public override void onConnectionLost()
            {
                // The queue is read once, so the null check and the Enqueue use the same instance.
                // When no queue is attached, the notification is dropped.
                var eventInvokeQueue = this.EventInvokeQueue;
                if (eventInvokeQueue == null)
                {
                    return;
                }

                eventInvokeQueue.Enqueue(EventArgs.Empty);
            }
        }
    }

    class InternalModemLinkParameters :
        LinkParameterInternalModemSettings, IProxyObjectHolder<ILinkParameterProxy>
    {
        private ILinkParameterProxy m_proxyObject;

        public InternalModemLinkParameters(ILinkParameterProxy proxyObject)
        {
            this.ProxyObject = proxyObject;
            // Reads the PIN from the driver, so the getter starts with its value.
            this.UpdateFromProxy();
        }

        public override string Pin
        {
            get
            {
                return base.Pin;
            }

            set
            {
                base.Pin = value;
                // A null PIN stays null in the base class but reaches the driver as an empty
                // string.
                ILinkParameterProxy.getLinkParameterInternalModemSettings(this.ProxyObject).setPin(value ?? string.Empty);
            }
        }

        public ILinkParameterProxy ProxyObject
        {
            get
            {
                return this.m_proxyObject;
            }

            private set
            {
                this.m_proxyObject = value;
            }
        }

        public void UpdateFromProxy()
        {
            // Writes through base, so the value read from the driver is not sent back to it.
            base.Pin = ILinkParameterProxy.getLinkParameterInternalModemSettings(this.ProxyObject).getPin();
        }
    }

    class InternalInternetLinkParameters :
        LinkParameterInternalInternetSettings, IProxyObjectHolder<ILinkParameterProxy>
    {
        private ILinkParameterProxy m_proxyObject;
        public InternalInternetLinkParameters(ILinkParameterProxy proxyObject)
        {
            this.ProxyObject = proxyObject;
            // Pulls the APN, password, PIN and user from the driver, so the getters start with its
            // values.
            this.UpdateFromProxy();
        }
        public override string APN
        {
            get
            {
                return base.APN;
            }

            set
            {
                base.APN = value;
                // As with the other setters, a null APN is passed to the driver as an empty string.
                this.LinkParameterInternalInternetSettings.setAPN(value ?? string.Empty);
            }
        }

        public override string Password
        {
            get
            {
                return base.Password;
            }

            set
            {
                base.Password = value;
                this.LinkParameterInternalInternetSettings.setPassword(value ?? string.Empty);
            }
        }

        public override string Pin
        {
            get
            {
                return base.Pin;
            }

            set
            {
                base.Pin = value;
                this.LinkParameterInternalInternetSettings.setPIN(value ?? string.Empty);
            }
        }

        public override string User
        {
            get
            {
                return base.User;
            }

            set
            {
                base.User = value;
                this.LinkParameterInternalInternetSettings.setUser(value ?? string.Empty);
            }
        }

        /// <summary>
        /// Asks the proxy for its internet settings on every access, as the external radio class
        /// does.
        /// </summary>
        private ILinkParameterInternalInternetSettingsProxy LinkParameterInternalInternetSettings
        {
            get
            {
                return ILinkParameterProxy.getLinkParameterInternalInternetSettings(this.ProxyObject);
            }
        }

        public ILinkParameterProxy ProxyObject
        {
            get
            {
                return this.m_proxyObject;
            }

            private set
            {
                this.m_proxyObject = value;
            }
        }
        /// <summary>
        /// Assigns through base so that loading does not call the driver's set methods again.
        /// </summary>
        public void UpdateFromProxy()
        {
            base.APN = this.LinkParameterInternalInternetSettings.getAPN();
            base.Password = this.LinkParameterInternalInternetSettings.getPassword();
            base.Pin = this.LinkParameterInternalInternetSettings.getPIN();
            base.User = this.LinkParameterInternalInternetSettings.getUser();
        }
    }

    class InternalRadioLinkParameters :
        LinkParameterInternalRadioSettings, IProxyObjectHolder<ILinkParameterProxy>
    {
        /// <summary>
        /// As in the external radio class, the scanner carries its own copy of the proxy, because
        /// the scan delegate is created before ProxyObject is assigned.
        /// </summary>
        public InternalRadioLinkParameters(ILinkParameterProxy proxyObject)
            : base(new RadioScanner { proxy = proxyObject }.Scan)
        {
            this.ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        /// <summary>
        /// Scans the channels of the internal radio.
        /// </summary>
        private sealed class RadioScanner
        {
            public ILinkParameterProxy proxy;

            /// <summary>
            /// Asks the driver's internal radio settings to scan, then copies each channel's id,
            /// frequency and in-use flag into a new list.
            /// </summary>
            internal IEnumerable<IRadioChannel> Scan()
            {
                var channels = new List<IRadioChannel>();
                foreach (IRadioChannelProxy channel in ILinkParameterProxy.getLinkParameterInternalRadioSettings(proxy).scanForChannels())
                {
                    channels.Add(new RadioChannel(channel.getId(), channel.getFrequency(), channel.getInUse()));
                }
                return channels;
            }
        }

        public override int ChannelId
        {
            get
            {
                return base.ChannelId;
            }

            set
            {
                base.ChannelId = value;
                // Unlike the external radio, the internal radio forwards the channel id to the
                // driver.
                ILinkParameterProxy.getLinkParameterInternalRadioSettings(this.ProxyObject).setChannelID(value);
            }
        }

        public ILinkParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // Writes through base, so the loaded id is not sent back to the driver.
            base.ChannelId = ILinkParameterProxy.getLinkParameterInternalRadioSettings(this.ProxyObject).getChannelID();
        }
    }

    class SatelliteLinkParameters :
        LinkParameterSatelliteSettings, IProxyObjectHolder<ILinkParameterProxy>
    {
        /// <summary>
        /// Only the proxy is stored, and nothing is read from it, because UpdateFromProxy has
        /// nothing to load.
        /// </summary>
        public SatelliteLinkParameters(ILinkParameterProxy proxyObject)
        {
            this.ProxyObject = proxyObject;
        }

        public ILinkParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // No set methods
        }
    }

    class RtxSatelliteLinkParameters :
        LinkParameterRTXSatelliteSettings, IProxyObjectHolder<ILinkParameterProxy>
    {
        /// <summary>
        /// As with the plain satellite settings, only the proxy is kept and nothing is loaded.
        /// </summary>
        public RtxSatelliteLinkParameters(ILinkParameterProxy proxyObject)
        {
            this.ProxyObject = proxyObject;
        }

        public ILinkParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // No set methods
        }
    }
}
