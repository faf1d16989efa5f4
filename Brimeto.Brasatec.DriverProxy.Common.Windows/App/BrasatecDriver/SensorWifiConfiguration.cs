/*
 * Wraps the proxy's Wi-Fi configuration object for one sensor. It converts between the public
 * WifiParameterType values and the proxy's enum through a private mapping table, and wraps each
 * returned proxy parameter in the public class for its type. The constructor and every public
 * method throw NotConnectedException if the sensor is disconnected when they are called. Creating,
 * setting and reading parameters share one lock, but listing supported types does not take it.
 * Settings are sent by taking the proxy object out of each parameter, and they are read back by
 * wrapping each proxy parameter again according to its reported type.
 */
namespace App.BrasatecDriver
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using global::Brimeto.Brasatec;
    using global::Brimeto.Brasatec.Connection;
    using global::Brimeto.Brasatec.DriverCommon;
    using global::Brimeto.Brasatec.DriverCommon.Interfaces.WifiConfiguration;
    using global::Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using global::Brimeto.Brasatec.DriverProxy.Common.Wrapper;
    using global::Brimeto.Brasatec.Interfaces.WifiConfiguration;

    internal class SensorWifiConfiguration : BrasatecWifiConfigurationBase
    {
        /// <summary>
        /// Used here only to check ConnectionState before each operation.
        /// </summary>
        private readonly ProxySensor sensor;

        private readonly IBrasatecWifiConfigurationProxy brasatecWifiConfigurationProxy;
        /// <summary>
        /// Serializes CreateWifiParameter, SetWifiSettings and GetWifiSettings against each other;
        /// ListSupportedWifiParameterTypes runs without it.
        /// </summary>
        private readonly object mutex = new object();

        public SensorWifiConfiguration(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            // The check runs before the proxy is requested, so no configuration object is obtained
            // for a disconnected sensor.
            if (sensor.ConnectionState == ConnectionState.Disconnected)
            {
                throw new NotConnectedException();
            }

            brasatecWifiConfigurationProxy = IBrasatecWifiConfigurationProxy.getBrasatecWifiConfiguration(interfaceProxy);
        }

        public override IEnumerable<WifiParameterType> ListSupportedWifiParameterTypes()
        {
            if (this.sensor.ConnectionState == ConnectionState.Disconnected)
            {
                throw new NotConnectedException();
            }

            WifiParameterTypeVector supportedWifiParameterTypeList = this.brasatecWifiConfigurationProxy.ListSupportedWifiParameterTypes();
            // Select is deferred, so each proxy value is mapped to its public type only when the
            // caller enumerates the result, using the vector already fetched here.
            return supportedWifiParameterTypeList.Select(supportedWifiParameterType => WifiParameterTypeMap.Map.MapValueToKey(supportedWifiParameterType));
        }

        public override IWifiParameter CreateWifiParameter(WifiParameterType parameterType)
        {
            lock (mutex)
            {
                if (sensor.ConnectionState == ConnectionState.Disconnected)
                {
                    throw new NotConnectedException();
                }
#pragma warning disable 618
                // Warning 618 flags use of a member marked obsolete; it is silenced only around
                // this call.
                IWifiParameterProxy wifiParameterProxy = brasatecWifiConfigurationProxy.CreateWifiParameter(WifiParameterTypeMap.Map.MapKeyToValue(parameterType));
#pragma warning restore 618

                // Each type has its own getter that casts the generic proxy to the specific one
                // before wrapping; a type with no branch here gets ArgumentOutOfRangeException
                // after the proxy call has already run.
                if (parameterType == WifiParameterType.SSID)
                {
                    return new WifiSsidParameter(IWifiParameterProxy.getWifiParameterSSID(wifiParameterProxy));
                }
                if (parameterType == WifiParameterType.Channel)
                {
                    return new WifiChannelParameter(IWifiParameterProxy.getWifiParameterChannel(wifiParameterProxy));
                }
                if (parameterType == WifiParameterType.Restrictions)
                {
                    return new WifiParameterRestrictions(IWifiParameterProxy.getWifiParameterRestrictions(wifiParameterProxy));
                }
                if (parameterType == WifiParameterType.Encryption)
                {
                    return new WifiEncryptionParameter(IWifiParameterProxy.getWifiParameterEncryption(wifiParameterProxy));
                }

                throw new ArgumentOutOfRangeException();
            }

        }

        public override void SetWifiSettings(WifiSettings settings)
        {
            lock (mutex)
            {
                if (this.sensor.ConnectionState == ConnectionState.Disconnected)
                {
                    throw new NotConnectedException();
                }

                // The null check comes after the connection check, so a disconnected sensor
                // reports NotConnectedException even when settings is null.
                if (settings == null)
                {
                    throw new ArgumentNullException("settings");
                }

                var wifiParameterVector = new WifiParameterVector();
                foreach (var param in settings.Parameters)
                {
                    // A parameter must expose its underlying proxy object to be sent; the first
                    // one that does not aborts the call before the proxy receives anything, so no
                    // partial set is applied.
                    IProxyObjectHolder<IWifiParameterProxy> holder = param as IProxyObjectHolder<IWifiParameterProxy>;
                    if (holder == null)
                    {
                        throw new ArgumentException("Unknown WifiParameter Subclass", "settings");
                    }
                    wifiParameterVector.Add(holder.ProxyObject);
                }
                // All parameters go to the proxy together in a single vector, in the order of
                // settings.Parameters.
                brasatecWifiConfigurationProxy.SetWifiSettings(new WifiSettingsProxy(wifiParameterVector));
            }
        }

        public override WifiSettings GetWifiSettings()
        {
            lock (mutex)
            {
                if (sensor.ConnectionState == ConnectionState.Disconnected)
                {
                    throw new NotConnectedException();
                }
                var parameters = new List<IWifiParameter>();
                foreach (var wifiParameterProxy in this.brasatecWifiConfigurationProxy.GetWifiSettings().GetParameters())
                {
                    // Separate ifs act as a switch because each value matches at most one branch;
                    // a proxy type outside these four is skipped silently rather than raising an
                    // error.
                    WifiParameterTypeProxy parameterType = wifiParameterProxy.getParameterType();
                    if (parameterType == WifiParameterTypeProxy.WPT_SSID)
                    {
                        parameters.Add(new WifiSsidParameter(IWifiParameterProxy.getWifiParameterSSID(wifiParameterProxy)));
                    }
                    if (parameterType == WifiParameterTypeProxy.WPT_Channel)
                    {
                        parameters.Add(new WifiChannelParameter(IWifiParameterProxy.getWifiParameterChannel(wifiParameterProxy)));
                    }
                    if (parameterType == WifiParameterTypeProxy.WPT_Restrictions)
                    {
                        parameters.Add(new WifiParameterRestrictions(IWifiParameterProxy.getWifiParameterRestrictions(wifiParameterProxy)));
                    }
                    if (parameterType == WifiParameterTypeProxy.WPT_Encryption)
                    {
                        parameters.Add(new WifiEncryptionParameter(IWifiParameterProxy.getWifiParameterEncryption(wifiParameterProxy)));
                    }
                }

                // The result keeps the proxy's order, minus any skipped parameters.
                return new WifiSettings(parameters);
            }
        }

        /// <summary>
        /// The same four pairs serve both directions: key to value when creating, value to key when
        /// listing supported types.
        /// </summary>
        private class WifiParameterTypeMap : MappingTable<WifiParameterTypeMap, WifiParameterType, WifiParameterTypeProxy>
        {
            protected override void Fill()
            {
                this.Add(WifiParameterType.SSID, WifiParameterTypeProxy.WPT_SSID);
                this.Add(WifiParameterType.Channel, WifiParameterTypeProxy.WPT_Channel);
                this.Add(WifiParameterType.Restrictions, WifiParameterTypeProxy.WPT_Restrictions);
                this.Add(WifiParameterType.Encryption, WifiParameterTypeProxy.WPT_Encryption);
            }
        }
    }
}
