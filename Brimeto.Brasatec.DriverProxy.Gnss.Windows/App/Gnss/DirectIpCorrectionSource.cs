/*
 * Presents a direct IP correction data source to callers and mirrors changes made through its
 * overridden properties into the native correction data source proxy it wraps. The constructor
 * hands the base class the formats that the proxy reports as supported, stores the proxy, pulls
 * its current state, and then builds a bridge that turns native connection state callbacks into
 * the ConnectionStatusChanged event. Each overridden setter stores the value in the base class
 * first and then forwards it to the proxy, so the getters answer from the base copy without
 * calling native code.
 */
using System;

using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
    internal partial class DirectIpCorrectionSource : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk.CorrectionDataSourceDirectIPSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
    {
        #region Private Fields

        /// <summary>
        /// Holds the ConnectionStatusChanged subscribers together with the registration in the
        /// native listener list; being readonly, it is set only in the constructor.
        /// </summary>
        private readonly ListenerBridgeContainer<NtripConnectionStatusChangedEventArgs, RtkConnectionStatusListener> NTRIPConnectionStatusChangedListenerBridgeContainer;
        private ICorrectionDataSourceProxy m_ProxyObject;

        #endregion Private Fields

        #region Private Properties
        private ICorrectionDataSourceDirectIPSettingsProxy ProxyDirectIPSettings
        {
            // Fetched again from ProxyObject on every access rather than cached, so ProxyObject
            // must already be assigned when this is read.
            get { return ICorrectionDataSourceProxy.getCorrectionDataSourceDirectIPSettings(ProxyObject); }
        }
        #endregion Private Properties

        #region Public Constructors

        public DirectIpCorrectionSource (ProxySensor proxySensor, ICorrectionDataSourceProxy proxyObject)
            : base (CorrectionFormatTable.EnumerateSupportedFormats (ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced (proxyObject)))
        {
            // Assigned before anything else because ProxyDirectIPSettings, used when the bridge is
            // built below, reads this property.
            ProxyObject = proxyObject;

            UpdateFromProxy ();

            //creates needed listener bridges for missing listener
            NTRIPConnectionStatusChangedListenerBridgeContainer = new ListenerBridgeContainer<NtripConnectionStatusChangedEventArgs, RtkConnectionStatusListener> (proxySensor, ProxyDirectIPSettings.addConnectionStateListener, ProxyDirectIPSettings.removeConnectionStateListener);
        }
        #endregion PublicConstructors

        #region Public Properties

        public override event EventHandler<NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged
        {
            add { NTRIPConnectionStatusChangedListenerBridgeContainer.Add (value); }
            remove { NTRIPConnectionStatusChangedListenerBridgeContainer.Remove (value); }
        }

        public override CorrectionDataFormat DataFormat
        {
            get { return base.DataFormat; }
            set
            {
                base.DataFormat = value;
                // The driver format is translated to the proxy's value through
                // CorrectionFormatTable and written through the proxy's advanced interface.
                ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced (ProxyObject).setDataFormat (CorrectionFormatTable.Map.MapKeyToValue (value));
            }
        }

        public override string ServerAddress
        {
            get { return base.ServerAddress; }
            set
            {
                base.ServerAddress = value;
                // A null address stays null in the base class but reaches the proxy as an empty
                // string, so after setting null ServerAddress returns null while the proxy holds
                // "".
                ProxyDirectIPSettings.setServerAddress (value ?? string.Empty);
            }
        }

        public override int ServerPort
        {
            get { return base.ServerPort; }
            set
            {
                base.ServerPort = value;
                ProxyDirectIPSettings.setServerPort (value);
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
}
