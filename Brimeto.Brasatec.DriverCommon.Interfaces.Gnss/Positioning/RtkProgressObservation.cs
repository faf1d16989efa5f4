/*
 * Wraps one RTKProgressStatus value as an observation of type ObservationType.RtkProgress. The
 * constructor sets it, and the private setter keeps it from changing afterwards.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class RtkProgressObservation : IRtkProgressObservation
    {
        private RTKProgressStatus rtkProgressStatus;

        public RtkProgressObservation(RTKProgressStatus rtkProgressStatus)
        {
            RTKProgressStatus = rtkProgressStatus;
        }

        public ObservationType ObservationType => ObservationType.RtkProgress;

        public RTKProgressStatus RTKProgressStatus
        {
            get => this.rtkProgressStatus;
            private set => this.rtkProgressStatus = value;
        }
    }
}
