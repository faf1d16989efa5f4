/*
 * Wraps a Wi-Fi encryption parameter proxy behind the IWifiParameterEncryption interface,
 * converting between EncryptionType and EncryptionTypeProxy through the nested mapping table. The
 * proxy reference is the only state, and every member reads or writes through it at call time.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;

namespace App.BrasatecDriver
{
    internal class WifiEncryptionParameter : IWifiParameterEncryption, IProxyObjectHolder<IWifiParameterProxy>
    {
        private readonly IWifiParameterEncryptionProxy proxyObject;

        public WifiEncryptionParameter(IWifiParameterEncryptionProxy proxyObject)
        {
            this.proxyObject = proxyObject;
        }

        public IWifiParameterEncryptionProxy Proxy
        {
            get { return proxyObject; }
        }

        /// <summary>
        /// Hands out the same proxy as Proxy, typed as the base proxy interface that
        /// IProxyObjectHolder expects.
        /// </summary>
        IWifiParameterProxy IProxyObjectHolder<IWifiParameterProxy>.ProxyObject
        {
            get { return Proxy; }
        }

        /// <summary>
        /// Getters query the proxy directly and nothing is cached, so there is nothing to refresh.
        /// </summary>
        public void UpdateFromProxy()
        {
            // nothing to do here
        }

        public WifiParameterType Type
        {
            get { return WifiParameterType.Encryption; }
        }

        [SuppressMessage("Microsoft.Naming", "CA1720:IdentifiersShouldNotContainTypeNames", MessageId = "int", Justification = "Used in interface")]
        public IEnumerable<EncryptionType> ListSupportedEncryptions()
        {
            // this is a trick to make it imposible to cast the return value to an List<EncryptionType>
            foreach (var supportedType in Proxy.ListSupportedEncryptionType())
            {
                // Because this is an iterator, the proxy is queried lazily and again on each new
                // enumeration of the result.
                yield return EncryptionTypeMap.Map.MapValueToKey(supportedType);
            }
        }

        public bool IsSupported(EncryptionType encryption)
        {
            // The caller's value is converted to the proxy's enum first, so the proxy is only
            // asked about its own representation.
            return Proxy.IsSupported(EncryptionTypeMap.Map.MapKeyToValue(encryption));
        }

        public string Key
        {
            get { return Proxy.getKey(); }
            set { Proxy.setKey(value); }
        }

        public bool IsFactoryKey
        {
            get { return Proxy.getIsFactoryKey(); }
        }

        public EncryptionType Encryption
        {
            // Reads map proxy-to-public and writes map public-to-proxy through the same table,
            // keeping both directions consistent.
            get { return EncryptionTypeMap.Map.MapValueToKey(Proxy.getEncryptionType()); }
            set { Proxy.setEncryptionType(EncryptionTypeMap.Map.MapKeyToValue(value)); }
        }

        #region Nested type: EncryptionTypeMap

        private class EncryptionTypeMap : MappingTable<EncryptionTypeMap, EncryptionType, EncryptionTypeProxy>
        {
            protected override void Fill()
            {
                // Fill registers exactly three pairs, so only None, Wep and Wpa have a mapping
                // here.
                Add(EncryptionType.EncryptionType_None, EncryptionTypeProxy.ET_None);
                Add(EncryptionType.EncryptionType_Wep, EncryptionTypeProxy.ET_Wep);
                Add(EncryptionType.EncryptionType_Wpa, EncryptionTypeProxy.ET_Wpa);
            }
        }

        #endregion
    }
}
