using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;
using ILogParameterProxy = global::Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.ILogParameterProxy;

namespace App.Gnss
{
  /// <summary>
  /// Session that passes log-info events, parameter creation and parameter type listing on to the
  /// native survey session and the owning survey log.
  /// </summary>
  internal class ScheduledSurveyLogSession : ScheduledStaticSingleSurveyLogSessionBase, IProxyObjectHolder<ISurveyLogSessionProxy>
  {
    #region Private Fields

    private readonly ListenerBridgeContainer<LogInfoUpdateEventArgs, LogInfoListener> _logInfoUpdateListener;
    private readonly GnssSurveyLog _brasatecDataLogSurvey;

    /// <summary>
    /// Basic Constructor, creates the object by the needed proxy object
    /// </summary>
    /// <param name="proxySensor"></param>
    /// <param name="brasatecDataLogSurvey"></param>
    /// <param name="proxyObject"></param>
    public ScheduledSurveyLogSession(ProxySensor proxySensor, GnssSurveyLog brasatecDataLogSurvey, ISurveyLogSessionProxy proxyObject)
    {
      ProxyObject = proxyObject;
      // Subscriptions are passed to the container, which receives the proxy's add and remove
      // listener calls and the sensor.
      _logInfoUpdateListener = new ListenerBridgeContainer<LogInfoUpdateEventArgs, LogInfoListener>(proxySensor, ProxyObject.addLogInfoListener, ProxyObject.removeLogInfoListener);
      _brasatecDataLogSurvey = brasatecDataLogSurvey;
    }
    #endregion    

    #region Public Events

    /// <summary>
    /// Event to inform a client on any new incoming log info updates
    /// </summary>
    public override event EventHandler<LogInfoUpdateEventArgs> LogInfoUpdate
    {
      // Each handler added or removed here goes to the listener container, not to a field-backed
      // event, so raising the event is left to that container.
      add { _logInfoUpdateListener.Add(value); }
      remove { _logInfoUpdateListener.Remove(value); }
    }
    #endregion

    #region Public Properties

    /// <summary>
    /// Returns the currently configured log settings of the session
    /// </summary>
    public override LogSettings CurrentLogSettings { get; protected set; }

    /// <summary>
    /// Returns information about the file which will be or is written into
    /// </summary>
    public override IReceiverFileInfo LogFileInfo { get; set; }

    /// <summary>
    /// Gets the handling Proxy-Object
    /// </summary>
    public ISurveyLogSessionProxy ProxyObject { get; private set; }

    #endregion

    #region Public Methods

    /// <summary>
    /// Create a scheduled static single survey log session object of the given log parameter type
    /// </summary>
    /// <typeparam name="TLogParameter">Log parameter type which is implementing ILogParameter</typeparam>
    /// <param name="logParameterType">Log parameter type which is implementing ILogParameter</param>
    /// <returns>Log session parameter object for handling the own session settings</returns>
    public override TLogParameter CreateSessionLogParameter<TLogParameter>(LogParameterType<TLogParameter> logParameterType)
    {
      // Parameters are made by the owning survey log, so a session parameter has the same adapters
      // as one made there.
      return _brasatecDataLogSurvey.CreateLogParameter(logParameterType);
    }

    /// <summary>
    /// Gives a list of the supported log parameter types for this session
    /// </summary>
    /// <returns>List of log parameter types which are implementing ILogParameter</returns>
    public override IEnumerable<LogParameterType> ListSupportedSessionLogParameterTypes()
    {
      // The native list of parameter types is converted to managed types by the owning survey log.
      return _brasatecDataLogSurvey.ConvertLogParameterTypes(ProxyObject.listSupportedSessionLogParameterTypes());
    }

    /// <summary>
    /// Updates the local object based on the Proxy-Object settings (read only)
    /// </summary>
    public void UpdateFromProxy()
    {
    }
    #endregion
  }
}
