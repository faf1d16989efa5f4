/*
 * Represents a direct-reflex target with two flags: whether a laser is supported and whether the
 * laser pointer is in use. Every constructor chains to the internal two-argument constructor. That
 * constructor passes the type to DefaultTargetBase and stores the laser-support flag. Subclasses
 * pass their own target type through the internal overloads.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

    public class DefaultDirectReflexTarget : DefaultTargetBase, Interfaces.TotalStation.Targets.IDirectReflexTarget
    {
        #region Constructors

        public DefaultDirectReflexTarget()
            : this(Interfaces.TotalStation.Targets.TargetType.DirectReflexTarget)
        {
        }

        /// <summary>
        /// Used by subclasses. Laser support is always true on this path.
        /// </summary>
        internal DefaultDirectReflexTarget(Interfaces.TotalStation.Targets.TargetType type)
            : this(type, true)
        {
        }

        public DefaultDirectReflexTarget(bool isLaserSupported)
            : this(Interfaces.TotalStation.Targets.TargetType.DirectReflexTarget, isLaserSupported)
        {
        }

        internal DefaultDirectReflexTarget(Interfaces.TotalStation.Targets.TargetType type, bool isLaserSupported)
            : base(type)
        {
            // This is the only place the constructors set the flag, though its public setter also
            // allows later changes.
            IsLaserSupported = isLaserSupported;
        }

        #endregion

        #region IDirectReflexTarget Members

        /// <summary>
        /// UseLaserPointer is not checked against IsLaserSupported.
        /// </summary>
        public bool UseLaserPointer { get; set; }

        public bool IsLaserSupported { get; set; }

        #endregion
    }
}
