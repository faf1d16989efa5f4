/*
 * Provides the base for prism targets that have a working mode from a caller-supplied list and a
 * TargetState. Construction marks the target Visible, stores the allowed modes and then assigns
 * the initial mode through the validating WorkingMode setter. Derived prism targets build on this
 * through the internal constructor, passing their own TargetType. SetState is the only public way
 * to change State.
 */
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

	public class DefaultPrismAdvancedTarget : DefaultPrismTarget, Interfaces.TotalStation.Targets.IPrismAdvancedTarget
	{
        #region Constructors

        public DefaultPrismAdvancedTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode)
            : this(supportedWorkingModes, initialWorkingMode, Interfaces.TotalStation.Targets.TargetType.PrismAdvancedTarget)
        {
            State = Interfaces.TotalStation.Targets.TargetState.Visible;
        }

        /// <summary>
        /// Chained to by every derived prism-advanced target with its own TargetType.
        /// </summary>
        internal DefaultPrismAdvancedTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode,
            Interfaces.TotalStation.Targets.TargetType type)
            : base(type)
        {
            State = Interfaces.TotalStation.Targets.TargetState.Visible;
            // Must come before WorkingMode is set. The setter calls Contains on this field, and
            // Enumerable.Contains throws ArgumentNullException on a null sequence.
            _supportedWorkingModes = supportedWorkingModes;
            // An initial mode not in the list throws ArgumentException.
            WorkingMode = initialWorkingMode;
        }

        #endregion

        #region Private data

        /// <summary>
        /// Keeps the caller's sequence itself, so ListSupportedWorkingModes and IsSupported reflect
        /// any later change to it.
        /// </summary>
        private readonly IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> _supportedWorkingModes;

        private Interfaces.TotalStation.Targets.WorkingMode _workingMode;

        #endregion

        #region IPrismAdvancedTarget Members

        public Interfaces.TotalStation.Targets.WorkingMode WorkingMode
        {
            get
            {
                return _workingMode;
            }
            set
            {
                // Enumerates the stored sequence on each assignment.
                if (!_supportedWorkingModes.Contains(value))
                {
                    throw new System.ArgumentException("Value is not in list of supported working modes.", "value");
                }
                _workingMode = value;
            }
        }

        private Interfaces.TotalStation.Targets.TargetState _state;

        public Interfaces.TotalStation.Targets.TargetState State { 
            get
            {
                return _state;
            }
            private set
            {
                _state = value;
            }
        }

        public IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> ListSupportedWorkingModes()
        {
            return _supportedWorkingModes;
        }

        /// <summary>
        /// Virtual so that derived targets can react to state changes. It is also the only writer
        /// of State after construction.
        /// </summary>
        public virtual void SetState(Interfaces.TotalStation.Targets.TargetState state)
        {
            State = state;
        }

        /// <summary>
        /// Answers through ListSupportedWorkingModes rather than the field directly. The result
        /// matches what WorkingMode's setter accepts.
        /// </summary>
        public bool IsSupported(Interfaces.TotalStation.Targets.WorkingMode workingMode)
        {
            return ListSupportedWorkingModes().Contains(workingMode);
        }

        #endregion
    }
}
