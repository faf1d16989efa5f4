/*
 * Presents a live GNSS survey log session on top of a proxy session object. Log info listeners are
 * forwarded through a bridge container to the proxy's add and remove calls. Supported parameter
 * types and the session type are read from the proxy on each request and translated. Parameter
 * creation is handed to the owning GnssSurveyLog. Current log settings and the log file info are
 * kept in local fields and are not read from the proxy.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;

namespace App.Gnss
{
    internal class LiveSurveyLogSession : StaticSingleSurveyLogSessionBase, IProxyObjectHolder<ISurveyLogSessionProxy>
    {
        private readonly GnssSurveyLog surveyLog;

        private readonly
            ListenerBridgeContainer<LogInfoUpdateEventArgs, LogInfoListener>
            logInfoListeners;

        private LogSettings currentLogSettings;

        private IReceiverFileInfo logFileInfo;

        public LiveSurveyLogSession(ProxySensor proxySensor, GnssSurveyLog brasatecDataLogSurvey, ISurveyLogSessionProxy proxyObject)
        {
            // ProxyObject has to be set before the next statement, because the method groups
            // ProxyObject.addLogInfoListener and removeLogInfoListener are bound to the instance
            // there, and creating a delegate on a null reference throws.
            ProxyObject = proxyObject;
            logInfoListeners = new ListenerBridgeContainer<LogInfoUpdateEventArgs, LogInfoListener>(proxySensor, ProxyObject.addLogInfoListener,
                ProxyObject.removeLogInfoListener);
            surveyLog = brasatecDataLogSurvey;
        }

        public override event EventHandler<LogInfoUpdateEventArgs> LogInfoUpdate
        {
            add { logInfoListeners.Add(value); }
            remove { logInfoListeners.Remove(value); }
        }

        public override LogSettings CurrentLogSettings
        {
            get { return currentLogSettings; }
            protected set { currentLogSettings = value; }
        }

        public override IReceiverFileInfo LogFileInfo
        {
            get { return logFileInfo; }
            set { logFileInfo = value; }
        }

        public override TLogParameter CreateSessionLogParameter<TLogParameter>(
            LogParameterType<TLogParameter> logParameterType)
        {
            return surveyLog.CreateLogParameter(logParameterType);
        }

        public override IEnumerable<LogParameterType> ListSupportedSessionLogParameterTypes()
        {
            // The proxy is asked for its list on every call and the result is converted by the
            // survey log, so it reflects the proxy at call time rather than a cached set.
            return surveyLog.ConvertLogParameterTypes(ProxyObject.listSupportedSessionLogParameterTypes());
        }

        public ISurveyLogSessionProxy ProxyObject { get; private set; }

        public override SurveyLogSessionType SurveyLogSessionType
        {
            get
            {
                // The proxy's enum value is looked up as a value in the GnssSurveyLog mapping
                // table, and MapValueToKey returns the public SurveyLogSessionType paired with it.
                return
                    MappingTable<GnssSurveyLog.SurveyLogSessionTypeMapping, SurveyLogSessionType, SurveyLogSessionTypeProxy>.Map.MapValueToKey(
                        ProxyObject.getSurveyLogSessionType());
            }
        }

        public void UpdateFromProxy()
        {
        }
    }
}
