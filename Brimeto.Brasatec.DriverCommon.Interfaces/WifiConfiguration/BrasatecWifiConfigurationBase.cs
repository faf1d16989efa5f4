/*
 * Defines the shared base for Wi-Fi configuration drivers. A concrete driver supplies the
 * supported parameter types, parameter creation and the synchronous get and set of WifiSettings.
 * The base builds the rest on those four members: the support check, typed parameter creation, and
 * Begin/End pairs that pass the synchronous methods to AsyncHelper.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.WifiConfiguration
{
  public abstract class BrasatecWifiConfigurationBase : IBrasatecWifiConfiguration
  {
    public abstract IEnumerable<WifiParameterType> ListSupportedWifiParameterTypes();
    public abstract IWifiParameter CreateWifiParameter(WifiParameterType parameterType);
    public abstract void SetWifiSettings(WifiSettings settings);
    public abstract WifiSettings GetWifiSettings();
    public InterfaceType InterfaceType {
      get { return InterfaceType.WifiConfiguration; }
    }

    public virtual bool IsSupported(WifiParameterType wifiParameterType)
    {
      // Asks the derived class for its list on every call, so the answer follows whatever that
      // override returns at the time.
      return ListSupportedWifiParameterTypes().Contains(wifiParameterType);
    }

    public virtual TWifiParameter CreateWifiParameter<TWifiParameter>(WifiParameterType<TWifiParameter> parameterType) where TWifiParameter : IWifiParameter
    {
      // Both casts are unchecked at compile time: an override that returns some other
      // IWifiParameter type fails here with InvalidCastException.
      return (TWifiParameter) CreateWifiParameter((WifiParameterType) parameterType);
    }

    public virtual IAsyncResult BeginSetWifiSettings(WifiSettings settings, AsyncCallback callback, object state)
    {
      // Hands the synchronous SetWifiSettings and its argument to AsyncHelper, so any error it
      // raises is seen through EndSetWifiSettings.
      return AsyncHelper.BeginMethod<WifiSettings>(SetWifiSettings, settings, callback, state);
    }

    public virtual IAsyncResult BeginSetWifiSettings(WifiSettings settings, AsyncCallback callback)
    {
      return BeginSetWifiSettings(settings, callback, null);
    }

    /// <summary>
    /// Expects the IAsyncResult returned by a BeginSetWifiSettings call on this object.
    /// </summary>
    public virtual void EndSetWifiSettings(IAsyncResult asyncResult)
    {
      AsyncHelper.EndMethod(asyncResult);
    }

    public virtual IAsyncResult BeginGetWifiSettings(AsyncCallback asyncCallback, object state)
    {
      return AsyncHelper.BeginMethod(GetWifiSettings, asyncCallback, state);
    }


    public virtual IAsyncResult BeginGetWifiSettings(AsyncCallback asyncCallback)
    {
      return BeginGetWifiSettings(asyncCallback, null);
    }


    public virtual WifiSettings EndGetWifiSettings(IAsyncResult asyncResult)
    {
      return AsyncHelper.EndMethod<WifiSettings>(asyncResult);
    }
  }
}
