/*
 * Holds one survey motion state value set only by the constructor, and reports the
 * survey-motion-state logging info kind so consumers can identify what it carries.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogSurveyMotionState : ILogSurveyMotionState
    {
        public LogSurveyMotionState(SurveyMotionState surveyMotionState)
        {
            SurveyMotionState = surveyMotionState;
        }

        public SurveyMotionState SurveyMotionState
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.SurveyMotionState; }
        }
    }
}
