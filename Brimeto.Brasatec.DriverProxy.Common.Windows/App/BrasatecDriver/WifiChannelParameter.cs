/*
 * Adapts a proxy-side Wi-Fi channel parameter to the IWifiParameterChannel interface, converting
 * every channel value in both directions through the nested mapping table. Reads and writes go to
 * the proxy on each call and nothing is cached, so UpdateFromProxy has nothing to refresh. The
 * supported-channel list is produced lazily, each proxy entry mapped as it is yielded. The same
 * proxy is also exposed through the holder interface under its base parameter type.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;
using Channel = Brimeto.Brasatec.Interfaces.WifiConfiguration.Channel;

namespace App.BrasatecDriver
{
    internal class WifiChannelParameter : IWifiParameterChannel, IProxyObjectHolder<IWifiParameterProxy>
    {
        public WifiChannelParameter(IWifiParameterChannelProxy proxyObject)
        {
            Proxy = proxyObject;
        }

        /// <summary>
        /// Set once by the constructor and never replaced; every member below reads through it.
        /// </summary>
        public IWifiParameterChannelProxy Proxy { get; }

        public void UpdateFromProxy()
        {
        }

        /// <summary>
        /// Because this is an iterator, ListSupportedChannel is not called here but when the caller
        /// starts enumerating, and again on each fresh enumeration.
        /// </summary>
        IEnumerable<Channel> IWifiParameterChannel.ListSupportedChannels()
        {
            var channels = Proxy.ListSupportedChannel();
            foreach (var channel in channels)
            {
                yield return ChannelProxyMap.Map.MapValueToKey(channel);
            }
        }

        /// <summary>
        /// The channel is converted to its proxy value before asking, so the proxy answers in its
        /// own terms; for example, Channel.Channel36 is passed as ChannelProxy.C_Channel36.
        /// </summary>
        public bool IsSupported(Channel channel)
        {
            return Proxy.IsSupported(ChannelProxyMap.Map.MapKeyToValue(channel));
        }

        /// <summary>
        /// Getter and setter use opposite directions of the same table, so a channel written and
        /// read back returns as the same Channel if the proxy keeps it unchanged.
        /// </summary>
        Channel IWifiParameterChannel.Channel
        {
            get { return ChannelProxyMap.Map.MapValueToKey(Proxy.getChannel()); }
            set {Proxy.setChannel(ChannelProxyMap.Map.MapKeyToValue(value));}
        }

        public IEnumerable<ChannelRestriction> ChannelRestrictions
        {
            // A new empty list is built on each read; no restrictions come from the proxy.
            get { return new List<ChannelRestriction>();}
        }

        public WifiParameterType Type
        {
            get { return WifiParameterType.Channel; }
        }

        /// <summary>
        /// Returns the same Proxy instance, typed as the base parameter proxy the holder interface
        /// expects.
        /// </summary>
        IWifiParameterProxy IProxyObjectHolder<IWifiParameterProxy>.ProxyObject
        {
            get { return Proxy; }
        }

        /// <summary>
        /// Pairs each interface Channel with exactly one proxy ChannelProxy value; all conversions
        /// in the outer class use this table.
        /// </summary>
        private sealed class ChannelProxyMap : MappingTable<ChannelProxyMap, Channel, ChannelProxy>
        {

            /// <summary>
            /// Registers three automatic modes, channels 1 to 11, and 24 channels from 36 to 165; a
            /// channel left out here has no counterpart in either direction.
            /// </summary>
            protected override void Fill()
            {
                Add(Channel.Automatic, ChannelProxy.C_Automatic);

                Add(Channel.Automatic24GHzOnly, ChannelProxy.C_Automatic24GHzOnly);
                Add(Channel.Automatic5GHzOnly, ChannelProxy.C_Automatic5GHzOnly);

                Add(Channel.Channel1, ChannelProxy.C_Channel1);
                Add(Channel.Channel2, ChannelProxy.C_Channel2);
                Add(Channel.Channel3, ChannelProxy.C_Channel3);
                Add(Channel.Channel4, ChannelProxy.C_Channel4);
                Add(Channel.Channel5, ChannelProxy.C_Channel5);
                Add(Channel.Channel6, ChannelProxy.C_Channel6);
                Add(Channel.Channel7, ChannelProxy.C_Channel7);
                Add(Channel.Channel8, ChannelProxy.C_Channel8);
                Add(Channel.Channel9, ChannelProxy.C_Channel9);
                Add(Channel.Channel10, ChannelProxy.C_Channel10);
                Add(Channel.Channel11, ChannelProxy.C_Channel11);
                // The upper-band entries skip numbers (36, 40 … 64, 100 … 140, 149 … 165),
                // matching the numbered members both enums define.
                Add(Channel.Channel36, ChannelProxy.C_Channel36);
                Add(Channel.Channel40, ChannelProxy.C_Channel40);
                Add(Channel.Channel44, ChannelProxy.C_Channel44);
                Add(Channel.Channel48, ChannelProxy.C_Channel48);
                Add(Channel.Channel52, ChannelProxy.C_Channel52);
                Add(Channel.Channel56, ChannelProxy.C_Channel56);
                Add(Channel.Channel60, ChannelProxy.C_Channel60);
                Add(Channel.Channel64, ChannelProxy.C_Channel64);
                Add(Channel.Channel100, ChannelProxy.C_Channel100);
                Add(Channel.Channel104, ChannelProxy.C_Channel104);
                Add(Channel.Channel108, ChannelProxy.C_Channel108);
                Add(Channel.Channel112, ChannelProxy.C_Channel112);
                Add(Channel.Channel116, ChannelProxy.C_Channel116);
                Add(Channel.Channel120, ChannelProxy.C_Channel120);
                Add(Channel.Channel124, ChannelProxy.C_Channel124);
                Add(Channel.Channel128, ChannelProxy.C_Channel128);
                Add(Channel.Channel132, ChannelProxy.C_Channel132);
                Add(Channel.Channel136, ChannelProxy.C_Channel136);
                Add(Channel.Channel140, ChannelProxy.C_Channel140);
                Add(Channel.Channel149, ChannelProxy.C_Channel149);
                Add(Channel.Channel153, ChannelProxy.C_Channel153);
                Add(Channel.Channel157, ChannelProxy.C_Channel157);
                Add(Channel.Channel161, ChannelProxy.C_Channel161);
                Add(Channel.Channel165, ChannelProxy.C_Channel165);
            }
        }
    }
}
