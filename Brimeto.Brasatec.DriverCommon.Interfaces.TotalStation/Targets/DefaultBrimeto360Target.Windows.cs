/*
 * Represents a Brimeto 360 target that has a prism ID and a check-ID mode chosen from a
 * caller-supplied list. Working mode and target ID are validated by DefaultPrismIdTarget and its
 * base. This class stores the allowed check-ID modes, then assigns the initial mode through the
 * validating CheckIdMode setter.
 */
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

	public class DefaultBrimeto360Target : DefaultPrismIdTarget, Interfaces.TotalStation.Targets.IBrimeto360Target
	{
        #region Constructors

        /// <summary>
        /// The target ID and working-mode checks run in the base constructors before the check-ID
        /// mode is assigned.
        /// </summary>
        public DefaultBrimeto360Target(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode, IEnumerable<int> supportedTargetIds,
            int initialTargetId, Interfaces.TotalStation.Targets.Brimeto360CheckIdMode[] supportedCheckIdModes, Interfaces.TotalStation.Targets.Brimeto360CheckIdMode initialCheckIdMode)
            : base(supportedWorkingModes, initialWorkingMode, supportedTargetIds, initialTargetId, Interfaces.TotalStation.Targets.TargetType.Brimeto360Target)
        {
            // The array must be stored before CheckIdMode is assigned, because the setter looks
            // values up in it.
            _supportedCheckIdModes = supportedCheckIdModes;
            // This goes through the setter, so an initial mode missing from the array throws
            // ArgumentException.
            CheckIdMode = initialCheckIdMode;
        }

        #endregion

        #region Private data

        /// <summary>
        /// Holds the caller's array itself, so changes the caller makes to its elements affect
        /// later validation.
        /// </summary>
        private readonly Interfaces.TotalStation.Targets.Brimeto360CheckIdMode[] _supportedCheckIdModes;

        private Interfaces.TotalStation.Targets.Brimeto360CheckIdMode _checkIdMode;

        #endregion

        #region IBrimeto360Target Members

        /// <summary>
        /// Each assigned value must appear in _supportedCheckIdModes.
        /// </summary>
        public Interfaces.TotalStation.Targets.Brimeto360CheckIdMode CheckIdMode
        {
            get
            {
                return _checkIdMode;
            }
            set
            {
                // This is a linear search over the array on every set.
                if (!_supportedCheckIdModes.Contains(value))
                {
                    throw new System.ArgumentException("Value is not in list of supported check target ID modes.", "value");
                }
                _checkIdMode = value;
            }
        }

        /// <summary>
        /// Returns the stored array as an IEnumerable rather than a copy.
        /// </summary>
        public IEnumerable<Interfaces.TotalStation.Targets.Brimeto360CheckIdMode> ListSupportedCheckIdModes()
        {
            return _supportedCheckIdModes;
        }

        #endregion
    }
}
