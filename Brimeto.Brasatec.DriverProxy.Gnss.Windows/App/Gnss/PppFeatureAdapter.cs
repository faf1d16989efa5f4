using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss {
  /// <summary>
  /// Wraps the IRTKFeatureProxy for a RtkFeaturePPP.
  /// </summary>
  internal class PppFeatureAdapter : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk.RtkFeaturePPP, IProxyObjectHolder<IRTKFeatureProxy>
  {

    /// <summary>
    /// Set the Name.
    /// </summary>
    public override string Name
    {
      get
      {
        return base.Name;
      }
      set
      {
        // The base value is set before the proxy call, so if the proxy throws, the getter already
        // reports the new name.
        base.Name = value;
        // The proxy never receives null; a null name is sent as an empty string while the base
        // keeps null.
        this.RtkFeaturePPPProxy.setName((value == null ? string.Empty : value));
      }
    }

    /// <summary>
    /// The type specific DLL IN proxy interface.
    /// </summary>
    IRTKFeaturePPPProxy RtkFeaturePPPProxy
    {
      get
      {
        // The feature proxy is fetched anew on every access rather than cached.
        return IRTKFeatureProxy.getRTKFeaturePPP(this.ProxyObject);
      }
    }

    public IRTKFeatureProxy ProxyObject { get; private set; }

    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="proxyObject"></param>
    public PppFeatureAdapter(IRTKFeatureProxy proxyObject)
    {
      this.ProxyObject = proxyObject;
      this.UpdateFromProxy();
    }

    /// <summary>
    /// Updates all sub classes.
    /// </summary>
    public void UpdateFromProxy()
    {
      // Assigns base directly so loading does not write the value straight back to the proxy.
      base.Name = this.RtkFeaturePPPProxy.getName();
    }

  }
}
