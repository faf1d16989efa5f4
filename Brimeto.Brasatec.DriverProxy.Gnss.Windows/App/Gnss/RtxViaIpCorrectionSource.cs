/*
 * Implements the RTX-via-IP correction source over a correction-data-source proxy. Stream and the
 * list of supported streams convert between the common and proxy enums through a private mapping
 * table, and they look up the RTX-via-IP view of the proxy on each access. The connection-status
 * event is bridged through the listener methods of the proxy's TCP settings view. ServerAddress
 * and ServerPort are plain auto-properties held in this object.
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
    class RtxViaIpCorrectionSource : ICorrectionDataSourceRtxViaIpSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
    {
        /// <summary>
        /// Private, so its mapping between RTXDataStream and the proxy enum is used only inside
        /// this class.
        /// </summary>
        private class RtxDataStreamMap : MappingTable<RtxDataStreamMap, RTXDataStream, RTXDataStreamProxy> { }

        public CorrectionDataSourceType Type
        {
            get { return CorrectionDataSourceType.RTXViaIP; }
        }

        public event EventHandler<NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged
        {
            add { m_connectionStatusChangedBridge.Add(value); }
            remove { m_connectionStatusChangedBridge.Remove(value); }
        }

        public RTXDataStream Stream
        {
            get { return RtxDataStreamMap.Map.MapValueToKey(ICorrectionDataSourceProxy.getCorrectionDataSourceRTXViaIpSettings(ProxyObject).getStream()); }
            set { ICorrectionDataSourceProxy.getCorrectionDataSourceRTXViaIpSettings(ProxyObject).setStream(RtxDataStreamMap.Map.MapKeyToValue(value)); }
        }

        public string ServerAddress { get; set; }
        public int ServerPort { get; set; }

        /// <summary>
        /// This is an iterator, so the proxy is queried on the first MoveNext, not at the call, and
        /// again on each new enumeration. The using statement disposes the proxy enumerator even if
        /// the caller stops early.
        /// </summary>
        public IEnumerable<RTXDataStream> ListSupportedRTXDataStreams()
        {
            using (var streams = ICorrectionDataSourceProxy.getCorrectionDataSourceRTXViaIpSettings(ProxyObject).listSupportedRTXDataStreams().GetEnumerator())
            {
                while (streams.MoveNext())
                {
                    yield return RtxDataStreamMap.Map.MapValueToKey(streams.Current);
                }
            }
        }

        public RtxViaIpCorrectionSource(ProxySensor proxySensor, ICorrectionDataSourceProxy proxyObject)
        {
            ProxyObject = proxyObject;
            // The connection listeners come from the TCP settings view, not from an RTX-specific
            // view.
            ICorrectionDataSourceTCPSettingsProxy tcpSettings = ICorrectionDataSourceProxy.getCorrectionDataSourceTCPSettings(proxyObject);
            m_connectionStatusChangedBridge = new ListenerBridgeContainer<NtripConnectionStatusChangedEventArgs, RtkConnectionStatusListener>(proxySensor,
                                                                        tcpSettings.addConnectionStateListener,
                                                                        tcpSettings.removeConnectionStateListener);
            UpdateFromProxy();
        }

        /// <summary>
        /// Virtual and called from the constructor, so an override runs before a subclass
        /// constructor body has run.
        /// </summary>
        public virtual void UpdateFromProxy()
        {
        }

        private readonly ListenerBridgeContainer<NtripConnectionStatusChangedEventArgs, RtkConnectionStatusListener> m_connectionStatusChangedBridge;

        public ICorrectionDataSourceProxy ProxyObject { get; private set; }
    }
}
