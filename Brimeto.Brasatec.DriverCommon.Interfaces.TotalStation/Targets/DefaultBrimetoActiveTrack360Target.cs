using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    /// <summary>
    /// Default implementation of Brimeto ActiveTrack 360 target.
    /// </summary>
    public class DefaultBrimetoActiveTrack360Target : DefaultPrismIdTarget, IBrimetoActiveTrack360Target
    {
        /// <summary>
        /// Constructor setting instance parameters in base class.
        /// </summary>
        /// <param name="supportedWorkingModes">Supported working modes of instance.</param>
        /// <param name="initialWorkingMode">Initial working mode of instance.</param>
        /// <param name="supportedTargetIds">Supported target ids of instance.</param>
        /// <param name="initialTargetId">Initial working mode of instance.</param>
        /// <exception cref="ArgumentNullException">Thrown if <paramref name="supportedWorkingModes"/> or <paramref name="supportedTargetIds"/> is null.</exception>
        /// <exception cref="ArgumentException">Thrown if <paramref name="initialTargetId"/> is out of range.</exception>
        public DefaultBrimetoActiveTrack360Target(
            IEnumerable<WorkingMode> supportedWorkingModes,
            WorkingMode initialWorkingMode,
            IEnumerable<int> supportedTargetIds,
            int initialTargetId)
            : base(
                     supportedWorkingModes,
                     initialWorkingMode,
                     supportedTargetIds,
                     initialTargetId,
                     TargetType.BrimetoActiveTrack360Prism)
        {
        }
    }
}
