/*
 * Holds one survey mode value set only by the constructor and tags it with the survey-mode logging
 * info kind.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogSurveyMode : ILogSurveyMode
    {
        public LogSurveyMode(SurveyMode surveyMode)
        {
            SurveyMode = surveyMode;
        }

        public SurveyMode SurveyMode
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.SurveyMode; }
        }
    }
}
