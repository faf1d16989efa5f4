/*
 * Abstract base for static single sessions; it only fixes the reported session type as
 * StaticSingle.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public abstract class StaticSingleSurveyLogSessionBase : SurveyLogSessionBase, IStaticSingleSurveyLogSession
    {
        public override SurveyLogSessionType SurveyLogSessionType
        {
            get { return SurveyLogSessionType.StaticSingle; }
        }
    }
}
