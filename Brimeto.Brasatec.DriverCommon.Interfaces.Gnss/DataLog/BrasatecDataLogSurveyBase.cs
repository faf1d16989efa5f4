/*
 * Base class for survey data logging that leaves the device-specific work to subclasses.
 * Subclasses supply StartSurvey, EndSurvey and the lists of supported session types and
 * parameters. The class wraps StartSurvey and EndSurvey in Begin/End asynchronous pairs through
 * AsyncHelper. It answers support queries by searching those lists, and it creates a fresh
 * parameter object for each known log parameter type. A caller passes the IAsyncResult from a
 * Begin method to the matching End method to get the outcome.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public abstract class BrasatecDataLogSurveyBase : IBrasatecDataLogSurvey
    {
        public abstract ISurveyLogSession RunningSurveyLogSession { get; set; }

        public abstract LogSettings CurrentLogSettings { get; set; }

        public abstract double LogInterval { get; protected set; }

        public abstract bool IsLoggingActive { get; protected set; }

        public abstract SurveyMotionState CurrentSurveyMotionState { get; protected set; }

        public abstract ISurveyLogSession StartSurvey(LogSettings logSettings);

        public abstract void EndSurvey();

        public abstract IEnumerable<SurveyLogSessionType> ListSupportedSessionTypes();

        public abstract IEnumerable<LogParameterType> ListSupportedSurveyLogParameters(SurveyLogSessionType surveyLogSessionType);

        /// <summary>
        /// Passes StartSurvey and its settings to AsyncHelper.BeginMethod. EndStartSurvey must
        /// later receive the returned IAsyncResult to get the ISurveyLogSession.
        /// </summary>
        public virtual IAsyncResult BeginStartSurvey(LogSettings logSettings, AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod<LogSettings, ISurveyLogSession>(StartSurvey, logSettings, callback, state);
        }

        /// <summary>
        /// Overload with no caller state, so the state passed on is null.
        /// </summary>
        public virtual IAsyncResult BeginStartSurvey(LogSettings logSettings, AsyncCallback callback)
        {
            return BeginStartSurvey(logSettings, callback, null);
        }

        public virtual ISurveyLogSession EndStartSurvey(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<ISurveyLogSession>(asyncResult);
        }

        public virtual IAsyncResult BeginEndSurvey(AsyncCallback callback, object state)
        {
            // EndSurvey has no argument or result, so it goes to AsyncHelper as a plain Action.
            // EndEndSurvey completes it.
            return AsyncHelper.BeginMethod(new Action(EndSurvey), callback, state);
        }

        public virtual IAsyncResult BeginEndSurvey(AsyncCallback callback)
        {
            return BeginEndSurvey(callback, null);
        }

        public virtual void EndEndSurvey(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Builds the subclass's list on every call and searches it with Contains, which uses the
        /// default equality of the enumerated values.
        /// </summary>
        public virtual bool IsSupported(SurveyLogSessionType surveyLogSessionType)
        {
            return ListSupportedSessionTypes().Contains(surveyLogSessionType);
        }

        /// <summary>
        /// Looks for the parameter type only in the list for the given session type. A parameter
        /// listed for another session type gives false.
        /// </summary>
        public virtual bool IsSupported(SurveyLogSessionType surveyLogSessionType, LogParameterType logParameterType)
        {
            return ListSupportedSurveyLogParameters(surveyLogSessionType).Contains(logParameterType);
        }

        /// <summary>
        /// Finds the parameter by comparing the runtime class of the argument with the runtime
        /// class of each static LogParameterType member in turn, and the first match wins. An
        /// unmatched type returns default(TLogParameter), which is null when it is a reference
        /// type. Each call returns a new object.
        /// </summary>
        public virtual TLogParameter CreateLogParameter<TLogParameter>(LogParameterType<TLogParameter> logParameterType)
            where TLogParameter : ILogParameter
        {
            Type parameterType = ((object)logParameterType).GetType();
            if (parameterType == ((object)LogParameterType.LogFile).GetType())
            {
                // The new object goes through ILogParameter before the cast to TLogParameter,
                // because C# cannot cast a concrete class straight to a type parameter. The cast
                // throws if the type argument does not fit the created class.
                return (TLogParameter)(ILogParameter)new LogFileParameter();
            }
            if (parameterType == ((object)LogParameterType.LogAntennaHeight).GetType())
            {
                return (TLogParameter)(ILogParameter)new LogAntennaHeightParameter();
            }
            if (parameterType == ((object)LogParameterType.LogDuration).GetType())
            {
                return (TLogParameter)(ILogParameter)new LogDurationParameter();
            }
            if (parameterType == ((object)LogParameterType.LogPointCode).GetType())
            {
                return (TLogParameter)(ILogParameter)new LogPointCodeParameter();
            }
            if (parameterType == ((object)LogParameterType.LogPointName).GetType())
            {
                return (TLogParameter)(ILogParameter)new LogPointNameParameter();
            }
            if (parameterType == ((object)LogParameterType.LogInterval).GetType())
            {
                return (TLogParameter)(ILogParameter)new LogIntervalParameter();
            }
            if (parameterType == ((object)LogParameterType.LogStartTime).GetType())
            {
                return (TLogParameter)(ILogParameter)new LogStartTimeParameter();
            }
            if (parameterType == ((object)LogParameterType.LogFastStaticTime).GetType())
            {
                return (TLogParameter)(ILogParameter)new LogFastStaticTimeParameter();
            }
            if (parameterType == ((object)LogParameterType.LogDiagnostic).GetType())
            {
                // This is the only created parameter whose constructor takes arguments. The values
                // are passed exactly as written.
                return (TLogParameter)(ILogParameter)new LogDiagnosticParameter(false, false, 60);
            }
            return default(TLogParameter);
        }

        /// <summary>
        /// Fixed value identifying this object as the data log survey interface.
        /// </summary>
        public InterfaceType InterfaceType
        {
            get { return InterfaceTypeGnss.DataLogSurvey; }
        }
    }
}
