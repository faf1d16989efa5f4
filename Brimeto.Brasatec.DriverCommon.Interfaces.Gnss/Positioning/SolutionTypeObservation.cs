/*
 * Wraps one SolutionType value as an observation of type ObservationType.SolutionType, which only
 * the constructor can set.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class SolutionTypeObservation : ISolutionTypeObservation
    {
        private SolutionType solutionType;

        /// <summary>
        /// The value is stored unchanged, with no check that it is a defined enum member.
        /// </summary>
        public SolutionTypeObservation(SolutionType solutionType)
        {
            SolutionType = solutionType;
        }

        public ObservationType ObservationType => ObservationType.SolutionType;

        public SolutionType SolutionType
        {
            get => solutionType;
            private set => solutionType = value;
        }
    }
}
