/*
 * Exposes optical zoom control by forwarding each member to the zoom view of the held
 * capture-parameter proxy, obtained again on every call through
 * ICaptureParameterProxy.getCaptureParameterOpticalZoom. Apart from the proxy reference it keeps
 * no state. No value is cached or range-checked here, so any limits on steps rest with the proxy.
 */
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;

namespace CameraFeatures
{
  internal class OpticalZoomCaptureParameter : ICaptureParameterOpticalZoom, IProxyObjectHolder<ICaptureParameterProxy>
  {

    public OpticalZoomCaptureParameter(ICaptureParameterProxy proxy)
    {
      // Save reference to proxy
      ProxyObject = proxy;
    }


    #region ICaptureParameter Members
    public CaptureParameterType Type
    {
      get { return CaptureParameterType.OpticalZoom; }
    }


    #endregion


    #region ICaptureParameterOpticalZoom Members

    public int NumberOfSteps
    {
      get { return ICaptureParameterProxy.getCaptureParameterOpticalZoom(ProxyObject).getNumberOfSteps(); }
    }

    /// <summary>
    /// Gets or sets the zoom step.
    /// </summary>
    public int ZoomStep
    {
      get { return ICaptureParameterProxy.getCaptureParameterOpticalZoom(ProxyObject).getZoomStep(); }
      // The value goes to the proxy unchanged, with no check against NumberOfSteps in this class.
      set { ICaptureParameterProxy.getCaptureParameterOpticalZoom(ProxyObject).setZoomStep(value); }
    }

    /// <summary>
    /// Get magnification for the specific zoom step 
    /// </summary>
    public double GetMagnification(int zoomStep)
    {
      // The step is passed through as given. No bounds are checked here.
      return ICaptureParameterProxy.getCaptureParameterOpticalZoom(ProxyObject).getMagnification(zoomStep);
    }
    #endregion


    #region IProxyObjectHolder<CaptureParameterProxy> Members

    public ICaptureParameterProxy ProxyObject
    {
      get;
      private set;
    }

    #endregion


    #region IProxyObject Members

    public void UpdateFromProxy()
    {
    }

    #endregion
  }
}
