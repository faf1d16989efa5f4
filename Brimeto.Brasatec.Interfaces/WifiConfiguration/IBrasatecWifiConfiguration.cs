using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.WifiConfiguration
{
    public interface IBrasatecWifiConfiguration : IBrasatecInterface
    {
        IAsyncResult BeginGetWifiSettings(AsyncCallback asyncCallback);

        IAsyncResult BeginGetWifiSettings(AsyncCallback asyncCallback, object state);

        IAsyncResult BeginSetWifiSettings(WifiSettings settings, AsyncCallback callback);

        IAsyncResult BeginSetWifiSettings(WifiSettings settings, AsyncCallback callback, object state);

        IWifiParameter CreateWifiParameter(WifiParameterType parameterType);

        TWifiParameter CreateWifiParameter<TWifiParameter>(WifiParameterType<TWifiParameter> parameterType) where TWifiParameter : IWifiParameter;

        WifiSettings EndGetWifiSettings(IAsyncResult asyncResult);

        void EndSetWifiSettings(IAsyncResult asyncResult);

        WifiSettings GetWifiSettings();

        bool IsSupported(WifiParameterType wifiParameterType);

        IEnumerable<WifiParameterType> ListSupportedWifiParameterTypes();

        void SetWifiSettings(WifiSettings settings);
    }
}
