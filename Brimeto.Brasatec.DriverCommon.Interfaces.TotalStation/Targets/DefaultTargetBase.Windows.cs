/*
 * Provides the abstract root of the target classes. It holds the TargetType passed in by each
 * subclass constructor and exposes it read-only through ITarget.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

    public abstract class DefaultTargetBase : Interfaces.TotalStation.Targets.ITarget
    {
        #region Constructors

        /// <summary>
        /// Protected, so a type can only be assigned by a derived target's constructor chain.
        /// </summary>
        protected DefaultTargetBase(Interfaces.TotalStation.Targets.TargetType type)
        {
            TargetType = type;
        }

        #endregion

        #region ITarget Members

        private Interfaces.TotalStation.Targets.TargetType _targetType;

        public Interfaces.TotalStation.Targets.TargetType TargetType { 
            get
            {
                return _targetType;
            }
            // Private, so TargetType cannot change after construction.
            private set
            {
                _targetType = value;
            }
        }

        #endregion
    }
}
