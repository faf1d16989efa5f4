/*
 * Base class for a survey log session. Subclasses supply the settings, file info, parameter
 * creation and the list of supported parameter types. The class checks support by searching that
 * list and raises LogInfoUpdate with a container wrapped in event arguments.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public abstract class SurveyLogSessionBase : ISurveyLogSession
    {
        public abstract LogSettings CurrentLogSettings { get; protected set; }

        public abstract SurveyLogSessionType SurveyLogSessionType { get; }

        public virtual event EventHandler<LogInfoUpdateEventArgs> LogInfoUpdate;

        public abstract IReceiverFileInfo LogFileInfo { get; set; }

        public abstract TLogParameter CreateSessionLogParameter<TLogParameter>(LogParameterType<TLogParameter> logParameterType)
            where TLogParameter : ILogParameter;

        public abstract IEnumerable<LogParameterType> ListSupportedSessionLogParameterTypes();

        public virtual bool IsSupportedSessionLogParameterType(LogParameterType logParameterType)
        {
            return ListSupportedSessionLogParameterTypes().Contains(logParameterType);
        }

        /// <summary>
        /// Public, so the session or its owner can push a new info container to subscribers.
        /// Nothing happens when there are no subscribers.
        /// </summary>
        public void OnLogInfoUpdate(LogInfoContainer logInfoContainer)
        {
            // The handler is copied to a local first, so a subscriber removing itself after the
            // null check cannot cause a NullReferenceException.
            EventHandler<LogInfoUpdateEventArgs> logInfoUpdateLocal = LogInfoUpdate;
            if (logInfoUpdateLocal != null)
                logInfoUpdateLocal(this, new LogInfoUpdateEventArgs(logInfoContainer));
        }
    }
}
