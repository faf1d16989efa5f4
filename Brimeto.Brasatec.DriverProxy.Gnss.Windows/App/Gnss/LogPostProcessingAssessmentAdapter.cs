/*
 * Adapts a post-processing assessment log parameter to a bridge proxy without caching its base
 * info. Reading BaseInfo wraps the proxy's current base info in a new inner adapter, which copies
 * satellite types and baseline length into .NET fields. Assigning BaseInfo goes the other way: the
 * inner adapter builds a fresh bridge proxy from the .NET value and passes it to the outer proxy.
 * Satellite types are converted in both directions through the same mapping table.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace App.Gnss
{
  internal class LogPostProcessingAssessmentAdapter : LogPostProcessingAssessmentParameter, IProxyObjectHolder<ILogParameterProxy>
  {
    private readonly ILogParameterProxy _proxyObject;

    public LogPostProcessingAssessmentAdapter(ILogParameterProxy proxyObject)
    {
      _proxyObject = proxyObject;
    }

    public override PostProcessingBaseInfo BaseInfo
    {
      get
      {
        // Each get returns a new snapshot, so editing the returned object does not reach the proxy
        // unless it is assigned back through the setter.
        return new PostProcessingBaseInfoAdapter(LogPostProcessingAssessmentParameterProxy.getBaseInfo());
      }
      set
      {
        // The inner constructor reads value's members, so assigning null throws there before
        // anything reaches the proxy.
        var baseInfoProxy = new PostProcessingBaseInfoAdapter(value);
        LogPostProcessingAssessmentParameterProxy.setBaseInfo(baseInfoProxy.ProxyObject);
      }
    }

    private ILogPostProcessingAssessmentParameterProxy LogPostProcessingAssessmentParameterProxy
    {
      get { return ILogParameterProxy.getLogPostProcessingAssessmentParameter(ProxyObject); }
    }

    public ILogParameterProxy ProxyObject
    {
      get { return _proxyObject; }
    }

    /// <summary>
    /// Left empty because BaseInfo is read straight from the proxy on every get, leaving no local
    /// state to refresh.
    /// </summary>
    public void UpdateFromProxy()
    {
    }

    #region Inner Class

    private class PostProcessingBaseInfoAdapter : PostProcessingBaseInfo, IProxyObjectHolder<PostProcessingBaseInfoProxy>
    {
      private readonly PostProcessingBaseInfoProxy _proxyObject;

      /// <summary>
      /// Basic constructor to initialize the object. Converts .Net object to Dotnet/C++ bridge again.
      /// </summary>
      /// <param name="baseInfo"></param>
      public PostProcessingBaseInfoAdapter(PostProcessingBaseInfo baseInfo)
          : base(baseInfo.SupportedSatelliteTypes, baseInfo.BaselineLength)
      {
        // A new bridge object is filled from the .NET value, with each satellite type mapped key
        // to value in enumeration order.
        _proxyObject = new PostProcessingBaseInfoProxy();
        ProxyObject.setBaselineLength(baseInfo.BaselineLength);
        foreach (SatelliteType satelliteType in baseInfo.SupportedSatelliteTypes)
        {
          ProxyObject.add(MappingTable<ProxySatellite.SatelliteTypeMap, SatelliteType, SatelliteTypeProxy>.Map.MapKeyToValue(satelliteType));
        }
      }

      /// <summary>
      /// Basic constructor to initialize the object
      /// </summary>
      public PostProcessingBaseInfoAdapter(PostProcessingBaseInfoProxy baseInfoProxy)
      {
        _proxyObject = baseInfoProxy;
        // Copies the wrapped proxy's state into the base fields right away, so the adapter is
        // usable as a plain PostProcessingBaseInfo.
        UpdateFromProxy();
      }

      /// <summary>
      /// Gets the handling Setting Proxy-Object
      /// </summary>
      public PostProcessingBaseInfoProxy ProxyObject
      {
        get { return _proxyObject; }
      }

      /// <summary>
      /// Updates the local object based on the Proxy-Object settings (read only)
      /// </summary>
      public void UpdateFromProxy()
      {
        var supportedSatelliteTypes = new List<SatelliteType>();
        foreach (SatelliteTypeProxy satelliteTypeProxy in ProxyObject.getSupportedSatelliteTypes())
        {
          supportedSatelliteTypes.Add(MappingTable<ProxySatellite.SatelliteTypeMap, SatelliteType, SatelliteTypeProxy>.Map.MapValueToKey(satelliteTypeProxy));
        }
        // The list is rebuilt from scratch, so any types held before are dropped rather than
        // merged.
        SupportedSatelliteTypes = supportedSatelliteTypes;
        BaselineLength = ProxyObject.getBaselineLength();
      }
    }
    #endregion
  }
}
