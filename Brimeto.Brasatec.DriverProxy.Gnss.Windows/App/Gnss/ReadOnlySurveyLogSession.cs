/*
 * Presents a survey log session that can only be observed. Log info listeners are forwarded to the
 * proxy session. Creating or listing session log parameters throws OperationNotSupportedException,
 * with a message asking for a restart in Continue mode. The session type is fixed rather than read
 * from the proxy, and the current log settings and log file info are kept in local fields.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;

namespace App.Gnss
{
    internal class ReadOnlySurveyLogSession : SurveyLogSessionBase, IProxyObjectHolder<ISurveyLogSessionProxy>
    {
        private GnssSurveyLog surveyLog;

        private readonly
            ListenerBridgeContainer<LogInfoUpdateEventArgs, LogInfoListener>
            logInfoListeners;

        private LogSettings currentLogSettings;

        private IReceiverFileInfo logFileInfo;

        public ReadOnlySurveyLogSession(ProxySensor proxySensor, GnssSurveyLog brasatecDataLogSurvey, ISurveyLogSessionProxy proxyObject)
        {
            // Set before the listener container is built, because the subscribe and unsubscribe
            // wrappers read ProxyObject when they run and rely on it being assigned by then.
            ProxyObject = proxyObject;
            logInfoListeners = new ListenerBridgeContainer<LogInfoUpdateEventArgs, LogInfoListener>(proxySensor, SubscribeListener,
                UnsubscribeListener);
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

        public override SurveyLogSessionType SurveyLogSessionType
        {
            // GnssSurveyLog opens this read-only session only for a survey of the Check type.
            get { return SurveyLogSessionType.Check; }
        }

        public override IReceiverFileInfo LogFileInfo
        {
            get { return logFileInfo; }
            set { logFileInfo = value; }
        }

        public override TLogParameter CreateSessionLogParameter<TLogParameter>(
            LogParameterType<TLogParameter> logParameterType)
        {
            // Creating a parameter fails here whatever type is requested, and the listing method
            // below throws the same exception with the same message.
            throw new OperationNotSupportedException("Session in read only mode. Restart in Continue mode.");
        }

        public override IEnumerable<LogParameterType> ListSupportedSessionLogParameterTypes()
        {
            throw new OperationNotSupportedException("Session in read only mode. Restart in Continue mode.");
        }

        public ISurveyLogSessionProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
        }


        /// <summary>
        /// This wrapper is used instead of a bound method group, so the proxy is looked up through
        /// ProxyObject on each subscription rather than captured when the container is created.
        /// </summary>
        private void SubscribeListener(LogInfoListener listener)
        {
            ProxyObject.addLogInfoListener(listener);
        }

        private void UnsubscribeListener(LogInfoListener listener)
        {
            ProxyObject.removeLogInfoListener(listener);
        }
    }
}
