using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using System.Linq;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    /// <summary>
    /// Default implementation of brimeto multitrack target.
    /// </summary>
    public class DefaultBrimetoMultiTrackTarget : DefaultPrismIdTarget, IBrimetoMultiTrackTarget
    {
        /// <summary>
        /// Holds supported check targetid modes.
        /// </summary>
        private readonly IEnumerable<BrimetoMultiTrackCheckIdMode> _supportedCheckIdModes;

        /// <summary>
        /// Backing field for CheckIdMode.
        /// </summary>
        private BrimetoMultiTrackCheckIdMode _checkIdMode;

        /// <summary>
        /// Constructor setting instance parameters in base class.
        /// </summary>
        /// <param name="supportedWorkingModes">Supported working modes of instance.</param>
        /// <param name="initialWorkingMode">Initial working mode of instance.</param>
        /// <param name="supportedTargetIds">Supported target ids of instance.</param>
        /// <param name="initialTargetId">Initial working mode of instance.</param>
        /// <exception cref="System.ArgumentNullException">Thrown if <paramref name="supportedWorkingModes"/> or <paramref name="supportedTargetIds"/> is null.</exception>
        /// <exception cref="System.ArgumentException">Thrown if <paramref name="initialTargetId"/> is out of range.</exception>
        public DefaultBrimetoMultiTrackTarget(IEnumerable<WorkingMode> supportedWorkingModes,
            WorkingMode initialWorkingMode,
            IEnumerable<int> supportedTargetIds,
            int initialTargetId,
            IEnumerable<BrimetoMultiTrackCheckIdMode> supportedCheckIdModes,
            BrimetoMultiTrackCheckIdMode initialCheckIdMode)
            : base(supportedWorkingModes,
                     initialWorkingMode,
                     supportedTargetIds,
                     initialTargetId,
                     TargetType.BrimetoMultiTrackReflector)
        {
            // Must be assigned before CheckIdMode, because its setter checks against this list.
            _supportedCheckIdModes = supportedCheckIdModes;
            // Goes through the setter, so an initial mode not in the supported list makes the
            // constructor throw ArgumentException.
            CheckIdMode = initialCheckIdMode;
        }

        #region IBrimetoMultiTrackTarget members

        /// <summary>
        /// Gets or sets the current check id mode.
        /// </summary>
        /// <exception cref="System.ArgumentException">Thrown if value is not in list of supported check target ID modes</exception>
        public BrimetoMultiTrackCheckIdMode CheckIdMode
        {
            get
            {
                return _checkIdMode;
            }
            set
            {
                // Enumerates the stored sequence on every set; a null list makes LINQ Contains
                // throw ArgumentNullException.
                if (!_supportedCheckIdModes.Contains(value))
                {
                    // The field is left unchanged when this throws.
                    throw new ArgumentException("Value is not in list of supported check target ID modes.", "value");
                }

                _checkIdMode = value;
            }
        }

        /// <summary>
        /// Returns a list containing all supported check target id modes.
        /// </summary>
        /// <returns>Supported check target id modes.</returns>
        public IEnumerable<BrimetoMultiTrackCheckIdMode> ListSupportedCheckIdModes()
        {
            // Returns the stored sequence itself, not a copy.
            return _supportedCheckIdModes;
        }

        #endregion
    }
}
