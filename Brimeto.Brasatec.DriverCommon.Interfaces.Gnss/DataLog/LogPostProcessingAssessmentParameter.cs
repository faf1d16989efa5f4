/*
 * Settable base information paired with the post-processing-assessment parameter kind; BaseInfo
 * holds its type's default value until assigned and is stored as given.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogPostProcessingAssessmentParameter : ILogPostProcessingAssessmentParameter
    {

        /// <summary>
        /// Parameter type property
        /// </summary>
        public LogParameterType LogParameterType
        {
            get { return LogParameterType.LogPPA; }
        }

        public virtual PostProcessingBaseInfo BaseInfo
        {
            get;
            
            set;
        }
    }
}
