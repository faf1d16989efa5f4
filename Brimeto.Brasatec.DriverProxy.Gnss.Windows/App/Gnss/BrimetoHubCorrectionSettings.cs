/*
 * Presents a hub correction-source proxy as the common hub settings type. The four boolean flags
 * read only from the proxy, and their setters update the base before writing the proxy. The local
 * connection properties pass values straight through to the proxy without keeping a copy. The
 * enum-valued properties convert between common and proxy enums through mapping tables.
 * Subscriptions to the connection-status event live in a listener bridge, built in the constructor
 * from the sensor and the proxy's add/remove listener methods.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
    class BrimetoHubCorrectionSettings : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk.CorrectionDataSourceBrimetoHubSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
    {
        /// <summary>
        /// Pairs each CorrectionUserType with its proxy enum. Getters map from the proxy value to
        /// the key, and setters map from the key to the proxy value.
        /// </summary>
        public class LocalCorrectionTypeMap : MappingTable<LocalCorrectionTypeMap, CorrectionUserType, ICorrectionDataSourceBrimetoHubSettingsProxy.LocalCorrectionTypeProxy> { }

        /// <summary>
        /// Handlers are not stored on this class. The bridge container owns them and uses the
        /// add/remove delegates it was given at construction.
        /// </summary>
        public override event EventHandler<NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged
        {
            add { m_connectionStatusChangedBridge.Add(value); }
            remove { m_connectionStatusChangedBridge.Remove(value); }
        }

        public CorrectionUserType LocalCorrectionType
        {
            get { return LocalCorrectionTypeMap.Map.MapValueToKey(CorrectionDataSourceBrimetoHubSettingsProxy.getLocalCorrectionType()); }
            set { CorrectionDataSourceBrimetoHubSettingsProxy.setLocalCorrectionType(LocalCorrectionTypeMap.Map.MapKeyToValue(value)); }
        }

        /// <summary>
        /// The getter ignores the base value. The base setter runs before the proxy is written, so
        /// anything inside it that reads this property still sees the old proxy value.
        /// </summary>
        public override bool UseLocalSettings
        {
            get { return CorrectionDataSourceBrimetoHubSettingsProxy.getUseLocalSettings(); }
            set
            {
                base.UseLocalSettings = value;
                CorrectionDataSourceBrimetoHubSettingsProxy.setUseLocalSettings(value);
            }
        }

        /// <summary>
        /// Same ordering as UseLocalSettings: base first, then the proxy. Reads always come from
        /// the proxy.
        /// </summary>
        public override bool UseRTXFallBack
        {
            get { return CorrectionDataSourceBrimetoHubSettingsProxy.getUseRTXFallBack(); }
            set
            {
                base.UseRTXFallBack = value;
                CorrectionDataSourceBrimetoHubSettingsProxy.setUseRTXFallBack(value);
            }
        }

        public override bool UseSBAS
        {
            get { return CorrectionDataSourceBrimetoHubSettingsProxy.getUseSBAS(); }
            set
            {
                base.UseSBAS = value;
                CorrectionDataSourceBrimetoHubSettingsProxy.setUseSBAS(value);
            }
        }

        public override bool UseSurveyMonitor
        {
            get { return CorrectionDataSourceBrimetoHubSettingsProxy.getUseSurveyMonitor(); }
            set
            {
                base.UseSurveyMonitor = value;
                CorrectionDataSourceBrimetoHubSettingsProxy.setUseSurveyMonitor(value);
            }
        }

        /// <summary>
        /// Uses the shared CorrectionFormatTable rather than a table local to this class.
        /// </summary>
        public CorrectionDataFormat LocalCorrectionDataFormat
        {
            get { return CorrectionFormatTable.Map.MapValueToKey(CorrectionDataSourceBrimetoHubSettingsProxy.getLocalCorrectionDataFormat()); }
            set { CorrectionDataSourceBrimetoHubSettingsProxy.setLocalCorrectionDataFormat(CorrectionFormatTable.Map.MapKeyToValue(value)); }
        }

        /// <summary>
        /// These local connection properties have no base counterpart. Values, including null, go
        /// directly to and from the proxy.
        /// </summary>
        public string LocalMountPoint
        {
            get { return CorrectionDataSourceBrimetoHubSettingsProxy.getLocalMountPoint(); }
            set { CorrectionDataSourceBrimetoHubSettingsProxy.setLocalMountPoint(value); }
        }

        public string LocalServerAddress
        {
            get { return CorrectionDataSourceBrimetoHubSettingsProxy.getLocalServerAddress(); }
            set { CorrectionDataSourceBrimetoHubSettingsProxy.setLocalServerAddress(value); }
        }

        public int LocalServerPort
        {
            get { return CorrectionDataSourceBrimetoHubSettingsProxy.getLocalServerPort(); }
            set { CorrectionDataSourceBrimetoHubSettingsProxy.setLocalServerPort(value); }
        }

        public string LocalUser
        {
            get { return CorrectionDataSourceBrimetoHubSettingsProxy.getLocalUser(); }
            set { CorrectionDataSourceBrimetoHubSettingsProxy.setLocalUser(value); }
        }

        public string LocalPassword
        {
            get { return CorrectionDataSourceBrimetoHubSettingsProxy.getLocalPassword(); }
            set { CorrectionDataSourceBrimetoHubSettingsProxy.setLocalPassword(value); }
        }

        /// <summary>
        /// Looked up through ProxyObject on every access, so it must not be used before ProxyObject
        /// is set.
        /// </summary>
        private ICorrectionDataSourceBrimetoHubSettingsProxy CorrectionDataSourceBrimetoHubSettingsProxy
        {
            get { return ICorrectionDataSourceProxy.getCorrectionDataSourceBrimetoHubSettings(ProxyObject); }
        }

        /// <summary>
        /// The base receives the sensor's BrimetoId, so proxySensor must not be null.
        /// </summary>
        public BrimetoHubCorrectionSettings(ProxySensor proxySensor, ICorrectionDataSourceProxy proxyObject) : base(proxySensor.BrimetoId)
        {
            // This must come before the bridge is built.
            // CorrectionDataSourceBrimetoHubSettingsProxy resolves through ProxyObject to supply
            // the add/remove listener methods.
            ProxyObject = proxyObject;
            m_connectionStatusChangedBridge = new ListenerBridgeContainer<NtripConnectionStatusChangedEventArgs, RtkConnectionStatusListener>(proxySensor,
                                                                        CorrectionDataSourceBrimetoHubSettingsProxy.addConnectionStateListener,
                                                                        CorrectionDataSourceBrimetoHubSettingsProxy.removeConnectionStateListener);
            UpdateFromProxy();
        }

        public ICorrectionDataSourceProxy ProxyObject { get; private set; }

        /// <summary>
        /// Has no body. The overridden properties already read the proxy on each access.
        /// </summary>
        public void UpdateFromProxy()
        {
        }

        /// <summary>
        /// Created once in the constructor and never replaced, so every subscribe and unsubscribe
        /// goes through the same container.
        /// </summary>
        private readonly ListenerBridgeContainer<NtripConnectionStatusChangedEventArgs, RtkConnectionStatusListener> m_connectionStatusChangedBridge;
    }
}
