/*
 * Abstract base for scheduled static single sessions; it only changes the reported session type to
 * ScheduledStaticSingle.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public abstract class ScheduledStaticSingleSurveyLogSessionBase : StaticSingleSurveyLogSessionBase, IScheduledStaticSingleSurveyLogSession
    {
        public override SurveyLogSessionType SurveyLogSessionType
        {
            get { return SurveyLogSessionType.ScheduledStaticSingle; }
        }
    }
}
