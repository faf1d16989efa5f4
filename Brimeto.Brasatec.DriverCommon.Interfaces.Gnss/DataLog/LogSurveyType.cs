/*
 * Holds one survey type value set only by the constructor and tags it with the survey-type logging
 * info kind.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogSurveyType : ILogSurveyType
    {
        public LogSurveyType(SurveyType surveyType)
        {
            SurveyType = surveyType;
        }

        public SurveyType SurveyType
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.SurveyType; }
        }
    }
}
