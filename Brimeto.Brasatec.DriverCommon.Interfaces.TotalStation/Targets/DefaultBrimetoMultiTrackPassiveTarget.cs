using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    /// <summary>
    /// Default implementation of brimeto multitrack passive target.
    /// </summary>
    public class DefaultBrimetoMultiTrackPassiveTarget : DefaultPrismAdvancedTarget, IBrimetoMultiTrackPassiveTarget
    {
        /// <summary>
        /// Constructor setting instance parameters in base class. IPrism target built in sensor is <see cref="PrismSensor.Standard"/> and prism type is <see cref="PrismType.Unknown"/>.
        /// </summary>
        /// <param name="supportedWorkingModes">Supported working modes of instance.</param>
        /// <param name="initialWorkingMode">Initial working mode of instance.</param>        
        /// <exception cref="System.ArgumentNullException">Thrown if <paramref name="supportedWorkingModes"/> is null.</exception>      
        public DefaultBrimetoMultiTrackPassiveTarget(IEnumerable<WorkingMode> supportedWorkingModes, WorkingMode initialWorkingMode)
            : base(supportedWorkingModes, initialWorkingMode, TargetType.BrimetoMultiTrackPassiveReflector)
        {
        }
    }
}
