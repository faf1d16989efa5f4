/*
 * Wraps a single RTXPositionType value, fixed at construction, as an observation whose type is
 * ObservationType.RTXPositioningType.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class RTXPositionTypeObservation : IRTXPositionTypeObservation
    {
        private RTXPositionType rtxPositionType;

        public ObservationType ObservationType => ObservationType.RTXPositioningType;

        public RTXPositionType RtxPositionType
        {
            get => rtxPositionType;
            private set => rtxPositionType = value;
        }

        /// <summary>
        /// The value is stored as passed, with no check that it is a defined enum member.
        /// </summary>
        public RTXPositionTypeObservation(RTXPositionType rtxPositionType)
        {
            RtxPositionType = rtxPositionType;
        }
    }
}
