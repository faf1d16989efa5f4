using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;

namespace Brimeto.Brasatec.Interfaces.Gnss.DataLog
{
    public interface IBrasatecDataLogSurvey : IBrasatecInterface
    {
        ISurveyLogSession RunningSurveyLogSession { get; set; }
        LogSettings CurrentLogSettings { get; set; }
        double LogInterval { get; }
        bool IsLoggingActive { get; }
        SurveyMotionState CurrentSurveyMotionState { get; }
        ISurveyLogSession StartSurvey(LogSettings logSettings);
        void EndSurvey();
        IEnumerable<SurveyLogSessionType> ListSupportedSessionTypes();
        IEnumerable<LogParameterType> ListSupportedSurveyLogParameters(SurveyLogSessionType surveyLogSessionType);
        IAsyncResult BeginStartSurvey(LogSettings logSettings, AsyncCallback callback, object state);
        IAsyncResult BeginStartSurvey(LogSettings logSettings, AsyncCallback callback);
        ISurveyLogSession EndStartSurvey(IAsyncResult asyncResult);
        IAsyncResult BeginEndSurvey(AsyncCallback callback, object state);
        IAsyncResult BeginEndSurvey(AsyncCallback callback);
        void EndEndSurvey(IAsyncResult asyncResult);
        bool IsSupported(SurveyLogSessionType surveyLogSessionType);
        bool IsSupported(SurveyLogSessionType surveyLogSessionType, LogParameterType logParameterType);
        TLogParameter CreateLogParameter<TLogParameter>(LogParameterType<TLogParameter> logParameterType) where TLogParameter : ILogParameter;
    }

    public interface ILogAchievedBaselineLength : ILogInfo
    {
        double BaselineLength { get; }
    }

    public interface ILogDiagnosticParameter : ILogParameter
    {
        bool Diagnostics { get; set; }
        bool Corrections { get; set; }
        double PositionInterval { get; set; }
    }

    public interface ILogDurationParameter : ILogParameter
    {
        uint Duration { get; set; }
    }

    public interface ILogElevationMask : ILogInfo
    {
        double ElevationMask { get; }
    }

    public interface ILogFastStaticTimeParameter : ILogParameter
    {
        uint Time4SV { get; set; }
        uint Time5SV { get; set; }
        uint Time6SV { get; set; }
    }

    public interface ILogFileParameter : ILogParameter
    {
        string FilePath { get; set; }
        string FileName { get; set; }
    }

    public interface ILogInfoContainer
    {
        bool HasLogInfo<TLogInfo>(LoggingInfoType<TLogInfo> loggingInfoType) where TLogInfo : ILogInfo;
        TLogInfo GetLogInfo<TLogInfo>(LoggingInfoType<TLogInfo> loggingInfoType) where TLogInfo : ILogInfo;
    }

    public interface ILogInterval : ILogInfo
    {
        double Interval { get; }
    }

    public interface ILogIntervalParameter : ILogParameter
    {
        double Interval { get; set; }
    }

    public interface ILogPointCodeParameter : ILogParameter
    {
        string Code { get; set; }
    }

    public interface ILogPointName : ILogInfo
    {
        string Name { get; }
    }

    public interface ILogPointNameParameter : ILogParameter
    {
        string Name { get; set; }
    }

    public interface ILogPostProcessingAssessment : ILogInfo
    {
        double CurrentHorizontal { get; }
        double CurrentVertical { get; }
        int NumberOfUsedSatellites { get; }
        double CurrentLoggingDuration { get; }
        double Code { get; }
        double Carrier { get; }
    }

    public interface ILogPostProcessingAssessmentParameter : ILogParameter
    {
        PostProcessingBaseInfo BaseInfo { get; set; }
    }

    public interface ILogSessionName : ILogInfo
    {
        string Name { get; }
    }

    public interface ILogSessionState : ILogInfo
    {
        SessionState SessionState { get; }
    }

    public interface ILogStartTime : ILogInfo
    {
        DateTime StartTime { get; }
    }

    public interface ILogStartTimeParameter : ILogParameter
    {
        DateTime StartTime { get; set; }
    }

    public interface ILogState : ILogInfo
    {
        LogActivityState LogActivityState { get; }
    }

    public interface ILogStaticEpochs : ILogInfo
    {
        uint Epochs { get; }
    }

    public interface ILogSurveyMode : ILogInfo
    {
        SurveyMode SurveyMode { get; }
    }

    public interface ILogSurveyMotionState : ILogInfo
    {
        SurveyMotionState SurveyMotionState { get; }
    }

    public interface ILogSurveyType : ILogInfo
    {
        SurveyType SurveyType { get; }
    }

    public interface ILogTime : ILogInfo
    {
        uint Time { get; }
    }

    public interface ILogTimeFastStatic : ILogInfo
    {
        uint Time4SV { get; }
        uint Time5SV { get; }
        uint Time6SV { get; }
    }

    public interface ILogTimeToGo : ILogInfo
    {
        int Time { get; }
    }

    public interface IScheduledStaticSingleSurveyLogSession
    {
        SurveyLogSessionType SurveyLogSessionType { get; }
        LogSettings CurrentLogSettings { get; }
        event EventHandler<LogInfoUpdateEventArgs> LogInfoUpdate;
        IReceiverFileInfo LogFileInfo { get; set; }
        TLogParameter CreateSessionLogParameter<TLogParameter>(LogParameterType<TLogParameter> logParameterType) where TLogParameter : ILogParameter;
        IEnumerable<LogParameterType> ListSupportedSessionLogParameterTypes();
        bool IsSupportedSessionLogParameterType(LogParameterType logParameterType);
    }

    public interface IStaticSingleSurveyLogSession
    {
        SurveyLogSessionType SurveyLogSessionType { get; }
        LogSettings CurrentLogSettings { get; }
        event EventHandler<LogInfoUpdateEventArgs> LogInfoUpdate;
        IReceiverFileInfo LogFileInfo { get; set; }
        TLogParameter CreateSessionLogParameter<TLogParameter>(LogParameterType<TLogParameter> logParameterType) where TLogParameter : ILogParameter;
        IEnumerable<LogParameterType> ListSupportedSessionLogParameterTypes();
        bool IsSupportedSessionLogParameterType(LogParameterType logParameterType);
    }

    public interface ISurveyLogSession
    {
        LogSettings CurrentLogSettings { get; }
        SurveyLogSessionType SurveyLogSessionType { get; }
        event EventHandler<LogInfoUpdateEventArgs> LogInfoUpdate;
        IReceiverFileInfo LogFileInfo { get; set; }
        TLogParameter CreateSessionLogParameter<TLogParameter>(LogParameterType<TLogParameter> logParameterType) where TLogParameter : ILogParameter;
        IEnumerable<LogParameterType> ListSupportedSessionLogParameterTypes();
        bool IsSupportedSessionLogParameterType(LogParameterType logParameterType);
    }

    public interface ILogInfo
    {
        LoggingInfoType LoggingInfoType { get; }
    }

    public interface ILogParameter
    {
        LogParameterType LogParameterType { get; }
    }
}
