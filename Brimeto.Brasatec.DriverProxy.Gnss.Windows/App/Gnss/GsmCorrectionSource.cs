/*
 * Bridges GSM dial-in correction sources and PPP service sources between the driver interfaces and
 * their native proxies. GsmCorrectionSource stores each setting written through its overridden
 * properties in the base class and then forwards it to the GSM external settings proxy. It exposes
 * dial-in status callbacks as the DialInStatusChanged event: the nested listener receives native
 * status updates, translates them through GsmDialStatusMap, and queues event arguments for
 * delivery. PppCorrectionSource keeps only the service name in sync, and its UpdateFromProxy
 * copies the name back from the proxy without writing it out again.
 */
using System;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
    internal partial class GsmCorrectionSource : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk.CorrectionDataSourceGSMExternalSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
    {
        #region private classes
        /// <summary>
        /// Listener type created through the bridge container; it turns native dial-in status
        /// callbacks into DialInStatusChangedEventArgs.
        /// </summary>
        private class DialInStatusListener : IDialInStatusListenerProxy, IListenerBridge<DialInStatusChangedEventArgs>
        {
            public IEventInvokeQueue<DialInStatusChangedEventArgs> EventInvokeQueue { get; set; }
            public EventHandler<DialInStatusChangedEventArgs> EventHandler { get; set; }

            public override void onDialInStatusChanged (DialInStatusUpdateProxy dialInStatusUpdate)
            {
                // Without an assigned queue there is nowhere to deliver the event, so the update
                // is dropped.
                if (EventInvokeQueue == null)
                {
                    return;
                }

                // The native status is translated back to the driver enum; for example,
                // GSMModem_Dialing becomes GSMModemDialStatus.Dialing.
                EventInvokeQueue.Enqueue (new DialInStatusChangedEventArgs (GsmDialStatusMap.Map.MapValueToKey (dialInStatusUpdate.getStatus ())));
            }
        }

        /// <summary>
        /// Pairs the driver's dial status values with the native proxy values; the listener uses it
        /// in the proxy-to-driver direction.
        /// </summary>
        private class GsmDialStatusMap : MappingTable<GsmDialStatusMap, GSMModemDialStatus, GSMModemDialStatusProxy>
        {
            #region protected overrides
            /// <summary>
            /// Lists the seven status pairs that the table translates between.
            /// </summary>
            protected override void Fill ()
            {
                Add (GSMModemDialStatus.Prepare, GSMModemDialStatusProxy.GSMModem_Prepare);
                Add (GSMModemDialStatus.Init, GSMModemDialStatusProxy.GSMModem_Init);
                Add (GSMModemDialStatus.CheckPin, GSMModemDialStatusProxy.GSMModem_CheckPin);
                Add (GSMModemDialStatus.CheckNetWork, GSMModemDialStatusProxy.GSMModem_CheckNetWork);
                Add (GSMModemDialStatus.Dialing, GSMModemDialStatusProxy.GSMModem_Dialing);
                Add (GSMModemDialStatus.HangingUp, GSMModemDialStatusProxy.GSMModem_HangingUp);
                Add (GSMModemDialStatus.Connected, GSMModemDialStatusProxy.GSMModem_Connected);
            }
            #endregion
        }
        #endregion
        #region Private Fields

        private ICorrectionDataSourceProxy m_ProxyObject;
        private readonly ListenerBridgeContainer<DialInStatusChangedEventArgs, DialInStatusListener> DialInStatusChangedListenerBridgeContainer;

        #endregion Private Fields

        #region Private Properties

        private ICorrectionDataSourceGSMExternalSettingsProxy ProxyGSMExternalSettings
        {
            // Fetched from ProxyObject on every access rather than cached.
            get { return ICorrectionDataSourceProxy.getCorrectionDataSourceGSMExternalSettings (ProxyObject); }
        }
        #endregion Private Properties

        #region PublicConstructors

        public GsmCorrectionSource (SensorBase proxySensor, ICorrectionDataSourceProxy proxyObject)
            : base (CorrectionFormatTable.EnumerateSupportedFormats (ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced (proxyObject)))
        {
            // Assigned first because building the bridge below reads ProxyGSMExternalSettings,
            // which depends on this property.
            ProxyObject = proxyObject;

            //listens to ModemSettings ProxyObject events
            DialInStatusChangedListenerBridgeContainer = new ListenerBridgeContainer<DialInStatusChangedEventArgs, DialInStatusListener> (proxySensor, ProxyGSMExternalSettings.addDialInStatusListener, ProxyGSMExternalSettings.removeDialInStatusListener);

            // Pulls the current settings from the proxy once the listener bridge is in place.
            UpdateFromProxy ();
        }
        #endregion PublicConstructors

        #region PublicProperties

        /// <summary>
        /// Subscribing and unsubscribing go through the bridge container, which owns the native
        /// listener registration.
        /// </summary>
        public override event EventHandler<DialInStatusChangedEventArgs> DialInStatusChanged
        {
            add { DialInStatusChangedListenerBridgeContainer.Add (value); }
            remove { DialInStatusChangedListenerBridgeContainer.Remove (value); }
        }

        public override String DialCommand
        {
            get { return base.DialCommand; }
            set
            {
                base.DialCommand = value;
                // Null is kept as null in the base class but sent to the proxy as an empty string;
                // the other number and command setters below follow the same rule.
                ProxyGSMExternalSettings.setDialCommand (value ?? string.Empty);
            }
        }

        public override String DialInNumber
        {
            get { return base.DialInNumber; }
            set
            {
                base.DialInNumber = value;
                ProxyGSMExternalSettings.setDialInNumber (value ?? string.Empty);
            }
        }

        public override String DialInitCommand
        {
            get { return base.DialInitCommand; }
            set
            {
                base.DialInitCommand = value;
                ProxyGSMExternalSettings.setDialInitCommand (value ?? string.Empty);
            }
        }

        public override CorrectionDataFormat DataFormat
        {
            get { return base.DataFormat; }
            set
            {
                base.DataFormat = value;
                // The format is mapped through CorrectionFormatTable and, unlike in the other
                // sources, written through the GSM settings interface rather than the advanced
                // one.
                ProxyGSMExternalSettings.setDataFormat (CorrectionFormatTable.Map.MapKeyToValue (value));
            }
        }

        public override String HangUpCommand
        {
            get { return base.HangUpCommand; }
            set
            {
                base.HangUpCommand = value;
                ProxyGSMExternalSettings.setHangUpCommand (value ?? string.Empty);
            }
        }

        #region IProxyObjectHolder<ICorrectionDataSourceProxy>

        public ICorrectionDataSourceProxy ProxyObject
        {
            get { return m_ProxyObject; }
            private set { m_ProxyObject = value; }
        }

        #endregion IProxyObjectHolder<ICorrectionDataSourceProxy>

        #endregion PublicProperties
    }

    /// <summary>
    /// Correction source for a PPP service whose only synchronized setting is Name; it calls the
    /// base constructor without a list of supported formats.
    /// </summary>
    internal class PppCorrectionSource : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk.CorrectionDataSourcePPPServiceSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
    {
        #region Private Fields

        private ICorrectionDataSourceProxy m_ProxyObject;

        #endregion Private Fields

        #region Private Properties

        private ICorrectionDataSourcePPPServiceSettingsProxy ProxyPPPServiceSettings { get { return ICorrectionDataSourceProxy.getCorrectionDataSourcePPPServiceSettings (ProxyObject); } }

        #endregion Private Properties

        #region Public Constructors

        public PppCorrectionSource (ICorrectionDataSourceProxy proxyObject)
        {
            // Set before UpdateFromProxy, which reads the PPP settings through this property.
            ProxyObject = proxyObject;
            UpdateFromProxy ();
        }
        #endregion PublicConstructors

        #region Public Properties

        public override String Name
        {
            get { return base.Name; }
            set
            {
                base.Name = value;
                // The proxy receives the value read back through the Name getter after the base
                // class has stored the new one; no null-to-empty conversion happens here.
                ProxyPPPServiceSettings.setName (Name);
            }
        }

        #region IProxyObjectHolder<ICorrectionDataSourceProxy>

        public ICorrectionDataSourceProxy ProxyObject
        {
            get { return m_ProxyObject; }
            private set { m_ProxyObject = value; }
        }

        #endregion IProxyObjectHolder<ICorrectionDataSourceProxy>

        #endregion PublicProperties

        #region Public Methods

        /// <summary>
        /// Copies the proxy's name into base.Name directly, bypassing the Name setter so the value
        /// is not written back to the proxy.
        /// </summary>
        public virtual void UpdateFromProxy ()
        {
            base.Name = ProxyPPPServiceSettings.getName ();
        }

        #endregion PublicMethods
    }
}
