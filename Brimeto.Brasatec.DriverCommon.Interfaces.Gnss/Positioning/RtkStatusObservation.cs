/*
 * Wraps one RTKErrorStatus as an observation of type ObservationType.RtkStatus, which only the
 * constructor can set.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class RtkStatusObservation : IRtkStatusObservation
    {
        private RTKErrorStatus rtkError;

        /// <summary>
        /// The value is stored as given, without checking that it is a defined enum member.
        /// </summary>
        public RtkStatusObservation(RTKErrorStatus rtkErrorRTKErrorStatus)
        {
            RTKErrorStatus = rtkErrorRTKErrorStatus;
        }

        public ObservationType ObservationType => ObservationType.RtkStatus;

        public RTKErrorStatus RTKErrorStatus
        {
            get => this.rtkError;
            private set => this.rtkError = value;
        }
    }
}
