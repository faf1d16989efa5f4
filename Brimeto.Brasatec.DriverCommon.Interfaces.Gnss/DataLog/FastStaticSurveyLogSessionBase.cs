using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    /// <summary>
    /// Base for fast static sessions: each measurement is started, then stored or cancelled, with
    /// the log settings it is taken with.
    /// </summary>
    public abstract class FastStaticSurveyLogSessionBase : SurveyLogSessionBase
    {
        public override LogSettings CurrentLogSettings { get; protected set; }

        public override SurveyLogSessionType SurveyLogSessionType
        {
            get { return SurveyLogSessionType.FastStatic; }
        }

        public override IReceiverFileInfo LogFileInfo { get; set; }

        public abstract void StartMeasurement(LogSettings measureLogSettings);

        public abstract void CancelMeasurement(LogSettings measureLogSettings);

        public abstract void StoreMeasurement(LogSettings measureLogSettings);
    }
}
