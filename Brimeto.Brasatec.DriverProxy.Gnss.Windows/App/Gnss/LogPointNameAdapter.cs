using System;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace App.Gnss
{
  /// <summary>
  /// Keeps the managed Name in step with the native log parameter: the constructor reads the native
  /// value once, and every later set writes straight through to it.
  /// </summary>
  internal class LogPointNameAdapter : LogPointNameParameter, IProxyObjectHolder<ILogParameterProxy>
  {
    #region Construction / Initialization

    /// <summary>
    /// Basic constructor to initialize the object
    /// </summary>
    /// <param name="proxyObject"></param>
    public LogPointNameAdapter(ILogParameterProxy proxyObject)
    {
      ProxyObject = proxyObject;
      // Reads the native name right away, so Name shows the receiver's value before any client
      // sets one.
      UpdateFromProxy();
    }

    #endregion

    #region Public Properties

    /// <summary>
    /// Name of log point to be used.
    /// </summary>
    public override string Name
    {
      get
      {
        return base.Name;
      }
      set
      {
        // The local copy keeps the value as given, null included, while the native side below
        // receives an empty string in its place.
        base.Name = value;
        ILogPointNameParameterProxy proxyObject = LogPointNameParameterProxy;

        string nativeName = value;
        // A null name is sent to the native layer as an empty string.
        if (value == null)
          nativeName = string.Empty;
        
        proxyObject.setName(nativeName);
      }
    }

    /// <summary>
    /// Gets the handling Proxy-Object
    /// </summary>
    public ILogParameterProxy ProxyObject { get; private set; }

    #endregion

    #region Private Properties

    /// <summary>
    /// Returns the proxy object as ILogPointNameParameterProxy
    /// </summary>
    ILogPointNameParameterProxy LogPointNameParameterProxy
    {
      get
      {
        return ILogParameterProxy.getLogPointNameParameter(ProxyObject);
      }
    }

    #endregion

    #region Public Methods

    /// <summary>
    /// Updates the local object based on the Proxy-Object state (read from it). 
    /// </summary>
    public void UpdateFromProxy()
    {
      base.Name = LogPointNameParameterProxy.getName();
    }
    #endregion
  }
}
