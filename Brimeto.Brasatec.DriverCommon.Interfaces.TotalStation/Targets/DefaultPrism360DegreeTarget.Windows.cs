using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

    /// <summary>
    /// Represents a 360-degree prism of a given size with a lock mode chosen from a caller-supplied
    /// list. Size and working mode are handled by DefaultPrismWithSizeTarget. This class stores the
    /// allowed lock modes, then assigns the initial one through the validating TargetLockMode
    /// setter.
    /// </summary>
    public class DefaultPrism360DegreeTarget : DefaultPrismWithSizeTarget, Interfaces.TotalStation.Targets.IPrism360DegreeTarget
    {
        #region Constructors

        public DefaultPrism360DegreeTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode, double targetSize,
            IEnumerable<Interfaces.TotalStation.Targets.Prism360DegreeTargetLockMode> supportedPrism360DegreeLockModes, Interfaces.TotalStation.Targets.Prism360DegreeTargetLockMode initialTargetLockMode)
            : base(supportedWorkingModes, initialWorkingMode, targetSize, Interfaces.TotalStation.Targets.TargetType.Prism360DegreeTarget)
        {
            // Storing the modes before assigning TargetLockMode is required, because the setter
            // reads this field.
            _supportedPrism360DegreeLockModes = supportedPrism360DegreeLockModes;
            // An initial lock mode missing from the list throws ArgumentException here.
            TargetLockMode = initialTargetLockMode;
        }

        #endregion

        #region IPrism360DegreeTarget Members

        /// <summary>
        /// Keeps the caller's enumerable rather than a copy. If that sequence is lazy or changes,
        /// later validation sees the new contents.
        /// </summary>
        private readonly IEnumerable<Interfaces.TotalStation.Targets.Prism360DegreeTargetLockMode> _supportedPrism360DegreeLockModes;

        private Interfaces.TotalStation.Targets.Prism360DegreeTargetLockMode _targetLockMode;

        public Interfaces.TotalStation.Targets.Prism360DegreeTargetLockMode TargetLockMode
        {
            get
            {
                return _targetLockMode;
            }
            set
            {
                // ToList enumerates the stored sequence again on every set.
                if (!_supportedPrism360DegreeLockModes.ToList().Contains(value))
                {
                    throw new System.ArgumentException("Value is not in list of supported check target ID modes.", "value");
                }
                _targetLockMode = value;
            }
        }

        /// <summary>
        /// Returns the stored enumerable itself, not a snapshot.
        /// </summary>
        public IEnumerable<Interfaces.TotalStation.Targets.Prism360DegreeTargetLockMode> ListSupportedTargetLockModes()
        {
            return _supportedPrism360DegreeLockModes;
        }

        #endregion
    }
}
