using System;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace App.Gnss
{
  internal class LogStartTimeAdapter : LogStartTimeParameter, IProxyObjectHolder<ILogParameterProxy>
  {
    #region Construction / Initialization

    /// <summary>
    /// Basic constructor to initialize the object
    /// </summary>
    /// <param name="proxyObject"></param>
    public LogStartTimeAdapter(ILogParameterProxy proxyObject)
    {
      ProxyObject = proxyObject;
    }

    #endregion

    #region Public Properties

    /// <summary>
    /// Start time of the log, passed to the proxy in seconds since 1970-01-01.
    /// </summary>
    public override DateTime StartTime 
    { 
      get
      {
        return base.StartTime;
      }
      set
      {
        base.StartTime = value;
        // Seconds since 1970-01-01 are worked out from the value as given, with no time zone
        // conversion; for example, 1970-01-02 00:00:10 gives 86410.
        TimeSpan timeSpan = value - new DateTime(1970, 1, 1, 0, 0, 0);
        // The cast drops fractional seconds, so 86410.7 is sent as 86410; times before 1970 or
        // past the unsigned 32-bit range do not fit this cast.
        LogStartTimeParameterProxy.setStartTime((uint)timeSpan.TotalSeconds);
      }
    }

    /// <summary>
    /// Gets the handling Setting Proxy-Object
    /// </summary>
    public ILogParameterProxy ProxyObject { get; private set; }

    #endregion

    #region Private Properties

    /// <summary>
    /// Returns the proxy object as ILogStartTimeParameterProxy
    /// </summary>
    ILogStartTimeParameterProxy LogStartTimeParameterProxy
    {
      get
      {
        return ILogParameterProxy.getLogStartTimeParameter(ProxyObject);
      }
    }

    #endregion

    #region Public Methods

    /// <summary>
    /// Updates the local object based on the Proxy-Object state (read from it). 
    /// </summary>
    public void UpdateFromProxy()
    {
      DateTime dateTime = new DateTime(1970, 1, 1, 0, 0, 0);
      // Reverses the setter's conversion; because whole seconds are stored, a value read back can
      // differ from the one set by less than a second.
      dateTime = dateTime.AddSeconds(LogStartTimeParameterProxy.getStartTime());
      base.StartTime = dateTime;
    }

    #endregion
  }
}
