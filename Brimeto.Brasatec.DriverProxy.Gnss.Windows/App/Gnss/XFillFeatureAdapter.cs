using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss {
  /// <summary>
  /// Wraps the IRTKFeatureProxy for a RtkFeatureXFill.
  /// </summary>
  internal class XFillFeatureAdapter : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk.RtkFeatureXFill, IProxyObjectHolder<IRTKFeatureProxy>
  {

    public IRTKFeatureProxy ProxyObject { get; private set; }

    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="proxyObject"></param>
    public XFillFeatureAdapter(IRTKFeatureProxy proxyObject)
    {
      // Nothing is loaded here, because this adapter holds no values of its own to read from the
      // proxy.
      this.ProxyObject = proxyObject;
    }

    /// <summary>
    /// Updates all sub classes.
    /// </summary>
    public void UpdateFromProxy()
    {
    }

  }
}
