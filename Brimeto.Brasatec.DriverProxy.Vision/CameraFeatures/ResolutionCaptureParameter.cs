/*
 * Adapts a capture-parameter proxy to the image-resolution interface, translating between the
 * public Resolution enum and ResolutionProxy through the nested ResolutionMap table. Every member
 * gets the resolution view of the proxy again and nothing is cached, so the getter always reflects
 * what the proxy currently reports. Values sent to the proxy go through MapKeyToValue, and values
 * coming back go through MapValueToKey.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using System.Collections;
using Brimeto.Brasatec.DriverCommon;

namespace CameraFeatures
{
  internal class ResolutionCaptureParameter : ICaptureParameterImageResolution, IProxyObjectHolder<ICaptureParameterProxy>
  {
    private readonly ICaptureParameterProxy m_proxy;


    public ResolutionCaptureParameter(ICaptureParameterProxy proxy)
    {
      // Save reference to proxy
      m_proxy = proxy;
    }


    #region ICaptureParameter Members

    /// <summary>
    /// Type of this capture parameter
    /// </summary>
    public CaptureParameterType Type
    {
      get { return CaptureParameterType.ImageResolution; }
    }

    #endregion


    #region ICaptureParameterImageResolution Members

    /// <summary>
    /// List all supported image resolutions.
    /// </summary>
    public IEnumerable<Resolution> ListSupportedResolutions()
    {
      // The proxy is queried only once enumeration begins, because the method is an iterator.
      var resolutionProxyVector =
        ICaptureParameterProxy.getCaptureParameterImageResolution(ProxyObject).listSupportedResolutions();
      foreach (var resolutionProxy in resolutionProxyVector)
      {
        // Each proxy resolution is translated back to its public Resolution through the same
        // table.
        yield return MappingTable<ResolutionMap, Resolution, ResolutionProxy>.Map.MapValueToKey(resolutionProxy);
      }
    }

    /// <summary>
    /// Check if image resolution is supported
    /// </summary>
    /// <param name="imageResolution">image resolution to check</param>
    /// <returns>true if image resolution is supported; otherwise, false</returns>
    public bool IsSupported(Resolution imageResolution)
    {
      // The public value is mapped to its proxy value first; for example, Resolution.QVGA320x240
      // is checked as ResolutionProxy.R_QVGA320x240.
      bool isSupported = ICaptureParameterProxy.getCaptureParameterImageResolution(ProxyObject).isSupported(MappingTable<ResolutionMap, Resolution, ResolutionProxy>.Map.MapKeyToValue(imageResolution));
      return isSupported;
    }

    /// <summary>
    /// Image resolution
    /// </summary>
    public Resolution Resolution
    {
      get
      {
        ResolutionProxy resolutionProxy =
          ICaptureParameterProxy.getCaptureParameterImageResolution(ProxyObject).getResolution();
        // The proxy's current value is translated back. For example, R_XGA is returned as
        // Resolution.XGA1024x768.
        Resolution resolution = MappingTable<ResolutionMap, Resolution, ResolutionProxy>.Map.MapValueToKey(resolutionProxy);
        return resolution;
      }
      set 
      {
        // The value must have an entry in ResolutionMap to be translated. For example,
        // FiveMP2592x1944 is sent as R_FiveMP.
        ResolutionProxy resolutionProxy = MappingTable<ResolutionMap, Resolution, ResolutionProxy>.Map.MapKeyToValue(value);
        ICaptureParameterProxy.getCaptureParameterImageResolution(ProxyObject).setResolution(resolutionProxy);
      }
    }

    #endregion


    #region IProxyObjectHolder<CaptureParameterProxy> Members

    public ICaptureParameterProxy ProxyObject
    {
      get { return m_proxy; }
    }

    #endregion


    #region IProxyObject Members

    /// <summary>
    /// There is no local state to refresh, because every member reads the proxy directly.
    /// </summary>
    public void UpdateFromProxy()
    {
    }
    #endregion


    /// <summary>
    /// Holds the only pairing of Resolution and ResolutionProxy values used by this class. A
    /// resolution added to either enum needs a matching Add here before it can be listed, checked,
    /// read or set.
    /// </summary>
    private class ResolutionMap : MappingTable<ResolutionMap, Resolution, ResolutionProxy>
    {
      /// <summary>
      /// Registers eleven pairs. No public value or proxy value appears twice, so the mapping works
      /// in both directions, e.g. VGA640x480 to R_VGA and R_VGA back to VGA640x480.
      /// </summary>
      protected override void Fill()
      {
        Add(Resolution.VGA640x480, ResolutionProxy.R_VGA);
        Add(Resolution.WVGA752x480, ResolutionProxy.R_WVGA752x480);
        Add(Resolution.XGA1024x768, ResolutionProxy.R_XGA);
        Add(Resolution.FiveMP2592x1944, ResolutionProxy.R_FiveMP);
        Add(Resolution.XGA4TH512x384, ResolutionProxy.R_XGA4TH);
        Add(Resolution.XGA16TH256x192, ResolutionProxy.R_XGA16TH);
        Add(Resolution.WVGA4TH376x240, ResolutionProxy.R_WVGA4TH376x240);
        Add(Resolution.WVGA16TH184x120, ResolutionProxy.R_WVGA16TH184x120);
        Add(Resolution.QVGA320x240, ResolutionProxy.R_QVGA320x240);
        Add(Resolution.QQVGA160x120, ResolutionProxy.R_QQVGA160x120);
        Add(Resolution.QXGA2048x1536, ResolutionProxy.R_QXGA);
      }
    }
  }
}
