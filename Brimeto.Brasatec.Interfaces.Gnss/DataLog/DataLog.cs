using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Antenna;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace Brimeto.Brasatec.Interfaces.Gnss.DataLog
{
    /// <summary>
    /// Names one kind of logging information. The static fields are typed keys: the type argument
    /// is the interface of the information stored under that key.
    /// </summary>
    public class LoggingInfoType
    {
        public static readonly LoggingInfoType<ILogAchievedBaselineLength> AchievedBaselineLength = new LoggingInfoType<ILogAchievedBaselineLength>("AchievedBaselineLength");
        public static readonly LoggingInfoType<ILogElevationMask> ElevationMask = new LoggingInfoType<ILogElevationMask>("ElevationMask");
        public static readonly LoggingInfoType<ILogInterval> EpochInterval = new LoggingInfoType<ILogInterval>("EpochInterval");
        public static readonly LoggingInfoType<ILogFileInfo> LogFileInfo = new LoggingInfoType<ILogFileInfo>("LogFileInfo");
        public static readonly LoggingInfoType<ILogTime> LoggingTime = new LoggingInfoType<ILogTime>("LoggingTime");
        public static readonly LoggingInfoType<ILogTimeFastStatic> LoggingTimeFastStatic = new LoggingInfoType<ILogTimeFastStatic>("LoggingTimeFastStatic");
        public static readonly LoggingInfoType<ILogStartTime> LogStartTime = new LoggingInfoType<ILogStartTime>("LogStartTime");
        public static readonly LoggingInfoType<ILogState> LogState = new LoggingInfoType<ILogState>("LogState");
        public static readonly LoggingInfoType<ILogTimeToGo> LogTimeToGo = new LoggingInfoType<ILogTimeToGo>("LogTimeToGo");
        public static readonly LoggingInfoType<ILogPointName> PointName = new LoggingInfoType<ILogPointName>("PointName");
        public static readonly LoggingInfoType<ILogPostProcessingAssessment> PostProcessingAssessment = new LoggingInfoType<ILogPostProcessingAssessment>("PostProcessingAssessment");
        public static readonly LoggingInfoType<ILogSessionName> SessionName = new LoggingInfoType<ILogSessionName>("SessionName");
        public static readonly LoggingInfoType<ILogSessionState> SessionState = new LoggingInfoType<ILogSessionState>("SessionState");
        public static readonly LoggingInfoType<ILogStaticEpochs> StaticEpochs = new LoggingInfoType<ILogStaticEpochs>("StaticEpochs");
        public static readonly LoggingInfoType<ILogSurveyMode> SurveyMode = new LoggingInfoType<ILogSurveyMode>("SurveyMode");
        public static readonly LoggingInfoType<ILogSurveyMotionState> SurveyMotionState = new LoggingInfoType<ILogSurveyMotionState>("SurveyMotionState");
        public static readonly LoggingInfoType<ILogSurveyType> SurveyType = new LoggingInfoType<ILogSurveyType>("SurveyType");
        public static readonly LoggingInfoType<AvailableMemory> AvailableMemory = new LoggingInfoType<AvailableMemory>("AvailableMemory");
        public static readonly LoggingInfoType<LogAntenna> Antenna = new LoggingInfoType<LogAntenna>("Antenna");
        public static readonly LoggingInfoType<LogAntennaHeight> AntennaHeight = new LoggingInfoType<LogAntennaHeight>("AntennaHeight");

        protected LoggingInfoType(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }

        public override string ToString()
        {
            return Name;
        }
    }

    /// <summary>A logging information kind bound to the type of its information.</summary>
    public class LoggingInfoType<TLogInfo> : LoggingInfoType where TLogInfo : ILogInfo
    {
        public LoggingInfoType(string name) : base(name)
        {
        }
    }

    /// <summary>
    /// Names one kind of log parameter. The static fields are typed keys: the type argument is the
    /// interface of the parameter that CreateLogParameter returns for that key.
    /// </summary>
    public class LogParameterType
    {
        public static readonly LogParameterType<ILogAntennaHeightParameter> LogAntennaHeight = new LogParameterType<ILogAntennaHeightParameter>("LogAntennaHeight");
        public static readonly LogParameterType<ILogDiagnosticParameter> LogDiagnostic = new LogParameterType<ILogDiagnosticParameter>("LogDiagnostic");
        public static readonly LogParameterType<ILogDurationParameter> LogDuration = new LogParameterType<ILogDurationParameter>("LogDuration");
        public static readonly LogParameterType<ILogFastStaticTimeParameter> LogFastStaticTime = new LogParameterType<ILogFastStaticTimeParameter>("LogFastStaticTime");
        public static readonly LogParameterType<ILogFileParameter> LogFile = new LogParameterType<ILogFileParameter>("LogFile");
        public static readonly LogParameterType<ILogIntervalParameter> LogInterval = new LogParameterType<ILogIntervalParameter>("LogInterval");
        public static readonly LogParameterType<ILogPointCodeParameter> LogPointCode = new LogParameterType<ILogPointCodeParameter>("LogPointCode");
        public static readonly LogParameterType<ILogPointNameParameter> LogPointName = new LogParameterType<ILogPointNameParameter>("LogPointName");
        public static readonly LogParameterType<ILogPostProcessingAssessmentParameter> LogPPA = new LogParameterType<ILogPostProcessingAssessmentParameter>("LogPPA");
        public static readonly LogParameterType<ILogStartTimeParameter> LogStartTime = new LogParameterType<ILogStartTimeParameter>("LogStartTime");

        protected LogParameterType(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }

        public override string ToString()
        {
            return Name;
        }
    }

    /// <summary>A log parameter kind bound to the interface of its parameter.</summary>
    public class LogParameterType<TLogParameter> : LogParameterType where TLogParameter : ILogParameter
    {
        public LogParameterType(string name) : base(name)
        {
        }
    }

    /// <summary>The session type and the log parameters with which a survey log starts.</summary>
    public class LogSettings
    {
        private readonly List<ILogParameter> logParameters = new List<ILogParameter>();

        public LogSettings(SurveyLogSessionType logSessionType)
        {
            LogSessionType = logSessionType;
        }

        public SurveyLogSessionType LogSessionType { get; private set; }

        public void AddLogParameter(ILogParameter logParameter)
        {
            logParameters.Add(logParameter);
        }

        public IEnumerable<ILogParameter> GetLogParameters()
        {
            return logParameters;
        }
    }

    /// <summary>Raised with new logging information of a running session.</summary>
    public class LogInfoUpdateEventArgs : EventArgs
    {
        public LogInfoUpdateEventArgs(ILogInfoContainer logInfoContainer)
        {
            LogInfoContainer = logInfoContainer;
        }

        public ILogInfoContainer LogInfoContainer { get; private set; }
    }

    /// <summary>Base station information for post-processing assessment.</summary>
    public class PostProcessingBaseInfo
    {
        protected PostProcessingBaseInfo()
        {
        }

        public PostProcessingBaseInfo(IEnumerable<SatelliteType> supportedSatelliteTypes, double baselineLength)
        {
            SupportedSatelliteTypes = supportedSatelliteTypes;
            BaselineLength = baselineLength;
        }

        public IEnumerable<SatelliteType> SupportedSatelliteTypes { get; protected set; }

        public double BaselineLength { get; protected set; }
    }

    /// <summary>Free memory of the receiver, reported while logging.</summary>
    public class AvailableMemory : ILogInfo
    {
        public AvailableMemory(ulong bytes)
        {
            Bytes = bytes;
        }

        public ulong Bytes { get; private set; }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.AvailableMemory; }
        }
    }

    /// <summary>The antenna a session logs with.</summary>
    public class LogAntenna : ILogInfo
    {
        public LogAntenna(IAntenna antenna)
        {
            Antenna = antenna;
        }

        public IAntenna Antenna { get; private set; }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.Antenna; }
        }
    }

    /// <summary>The antenna height a session logs with.</summary>
    public class LogAntennaHeight : ILogInfo
    {
        public LogAntennaHeight(AntennaHeightConfiguration heightConfiguration)
        {
            HeightConfiguration = heightConfiguration;
        }

        public AntennaHeightConfiguration HeightConfiguration { get; private set; }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.AntennaHeight; }
        }
    }

    public interface ILogAntennaHeightParameter : ILogParameter
    {
        AntennaHeightConfiguration HeightConfiguration { get; set; }
    }

    public enum SurveyLogSessionType
    {
        StaticSingle,
        StaticSingleOnController,
        ScheduledStaticSingle,
        FastStatic,
        FastStaticOnController,
        Continue,
        Check,
    }

    public enum SurveyMode
    {
        NoSurvey,
        Auto,
        Manual,
        Scheduled,
    }

    public enum LogActivityState
    {
        Inactive,
        Active,
    }

    public enum SessionState
    {
    }

    public enum SurveyType
    {
    }

    public enum SurveyMotionState
    {
    }
}
