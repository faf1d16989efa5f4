/*
 * Represents a prism-advanced target with a physical size. The base validates and sets the working
 * mode. This class then rejects negative sizes at construction. The public constructor uses
 * TargetType.PrismWithSizeTarget, and derived sticker and 360-degree targets pass their own type
 * through the internal one.
 */
using System.Collections.Generic;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

	public class DefaultPrismWithSizeTarget : DefaultPrismAdvancedTarget, Interfaces.TotalStation.Targets.IPrismWithSizeTarget
	{
        #region Constructors

        public DefaultPrismWithSizeTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode, double targetSize)
            : this(supportedWorkingModes, initialWorkingMode, targetSize, Interfaces.TotalStation.Targets.TargetType.PrismWithSizeTarget)
        {
        }

        /// <summary>
        /// The base constructor runs first, so an invalid working mode throws before the size is
        /// checked.
        /// </summary>
        internal DefaultPrismWithSizeTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode, double targetSize, Interfaces.TotalStation.Targets.TargetType type)
            : base(supportedWorkingModes, initialWorkingMode, type)
        {
            // Zero is allowed, and only values below 0.0 throw.
            if (targetSize < 0.0)
            {
                throw new System.ArgumentOutOfRangeException("targetSize", "The size of the target must not be smaller than 0.0.");
            }
            TargetSize = targetSize;
        }

        #endregion
        #region Private data

        private double _targetSize;
        public double TargetSize {
            get
            {
                return _targetSize;
            }
            // Stores any value, so the non-negative rule is enforced only in the constructor.
            set
            {
                _targetSize = value;
            }
        }

        #endregion
    }
}
