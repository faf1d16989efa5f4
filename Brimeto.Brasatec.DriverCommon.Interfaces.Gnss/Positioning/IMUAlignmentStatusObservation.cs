/*
 * Wraps one IMU alignment status value as an observation of type IMUAlignmentStatus. The status is
 * set once in the constructor and has no public setter.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class IMUAlignmentStatusObservation : IIMUAlignmentStatusObservation
    {
        public IMUAlignmentStatusObservation(IMUAlignmentStatus alignmentStatus)
        {
            AlignmentStatus = alignmentStatus;
        }

        public ObservationType ObservationType
        {
            get { return ObservationType.IMUAlignmentStatus; }
        }

        public IMUAlignmentStatus AlignmentStatus { get; private set; }
    }
}
