using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss {
  /// <summary>
  /// Wraps the IRTKFeatureProxy for a Interfaces.Gnss.IRTKFeatureUserIdentification.
  /// </summary>
  internal class UserIdentificationAdapter : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk.RtkFeatureUserIdentification, IProxyObjectHolder<IRTKFeatureProxy>
  {

    /// <summary>
    /// Set the UserId.
    /// </summary>
    public override string UserId
    {
      get
      {
        return base.UserId;
      }
      set
      {
        // The base value is set before the proxy call, so if the proxy throws, the getter already
        // reports the new id.
        base.UserId = value;
        // The proxy never receives null; a null id is sent as an empty string while the base keeps
        // null.
        this.RtkFeatureUserIdentificationProxy.setUserId((value == null ? string.Empty : value));
      }
    }

    /// <summary>
    /// The type specific DLL IN proxy interface.
    /// </summary>
    IRTKFeatureUserIdentificationProxy RtkFeatureUserIdentificationProxy
    {
      get
      {
        return IRTKFeatureProxy.getRTKFeatureUserIdentification(this.ProxyObject);
      }
    }

    public IRTKFeatureProxy ProxyObject { get; private set; }

    /// <summary>
    /// Constructor.
    /// </summary>
    /// <param name="proxyObject"></param>
    public UserIdentificationAdapter(IRTKFeatureProxy proxyObject)
    {
      this.ProxyObject = proxyObject;
      // Loads the id through base, so construction sends nothing back to the proxy.
      this.UpdateFromProxy();
    }

    /// <summary>
    /// Updates all sub classes.
    /// </summary>
    public void UpdateFromProxy()
    {
      // Assigns base directly so loading does not write the value straight back to the proxy.
      base.UserId = this.RtkFeatureUserIdentificationProxy.getUserId();
    }

    /// <summary>
    /// Maps a code to its counterpart, -1 if unknown.
    /// </summary>
    internal static int MapCode(int code)
    {
      // Only two codes are mapped, for example 69 gives -116 and 72 gives -122; every other code
      // gives -1.
      switch (code)
      {
        case 69:
          return -116;
        case 72:
          return -122;
        default:
          return -1;
      }
    }

  }
}
