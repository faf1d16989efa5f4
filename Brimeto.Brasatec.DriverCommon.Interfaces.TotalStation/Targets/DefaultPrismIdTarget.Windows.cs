/*
 * Represents a prism-advanced target with a numeric target ID chosen from a caller-supplied list.
 * Working-mode checks come from DefaultPrismAdvancedTarget. This class stores the allowed IDs,
 * then sets the initial ID through the validating TargetId setter. DefaultBrimeto360Target extends
 * it through the internal constructor.
 */
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

	public class DefaultPrismIdTarget : DefaultPrismAdvancedTarget, Interfaces.TotalStation.Targets.IPrismIdTarget
	{
        #region Constructors

        public DefaultPrismIdTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode, IEnumerable<int> supportedTargetIds, int initialTargetId)
            : this(supportedWorkingModes, initialWorkingMode, supportedTargetIds, initialTargetId, Interfaces.TotalStation.Targets.TargetType.PrismIdTarget)
        {
        }

        /// <summary>
        /// Runs after the base has validated the working mode, then validates the ID.
        /// </summary>
        internal DefaultPrismIdTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode, IEnumerable<int> supportedTargetIds,
            int initialTargetId, Interfaces.TotalStation.Targets.TargetType type)
            : base(supportedWorkingModes, initialWorkingMode, type)
        {
            // Must be stored before TargetId is assigned, because the setter searches this
            // sequence.
            _supportedTargetIds = supportedTargetIds;
            // An initial ID not in the list throws ArgumentException. For example, IDs {1, 2, 3}
            // with initial ID 5 fail here.
            TargetId = initialTargetId;
        }

        #endregion

        #region IPrismIdTarget Members

        /// <summary>
        /// Keeps the caller's sequence uncopied. A lazy or changing sequence alters which IDs are
        /// accepted later.
        /// </summary>
        private readonly IEnumerable<int> _supportedTargetIds;

        private int _targetId;

        public int TargetId
        {
            get
            {
                return _targetId;
            }
            set
            {
                if (!_supportedTargetIds.Contains(value))
                {
                    throw new System.ArgumentException("Value is not in list of supported target ID's.", "value");
                }
                _targetId = value;
            }
        }

        /// <summary>
        /// Returns the stored sequence itself.
        /// </summary>
        public IEnumerable<int> ListSupportedTargetIds()
        {
            return _supportedTargetIds;
        }

        #endregion
    }
}
