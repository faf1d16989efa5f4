/*
 * Represents a laser-pointer target that holds a single operation mode. The mode is set in the
 * constructor and can be changed through a plain setter.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

    public class DefaultLaserPointerAdvancedTarget : DefaultTargetBase, Interfaces.TotalStation.Targets.ILaserPointerAdvancedTarget
    {
        #region Constructors

        public DefaultLaserPointerAdvancedTarget(Interfaces.TotalStation.Targets.LaserPointerOperationMode operationMode)
            : base(Interfaces.TotalStation.Targets.TargetType.LaserPointerAdvancedTarget)
        {
            OperationMode = operationMode;
        }

        #endregion

        #region ILaserPointerAdvancedTarget Members
        /// <summary>
        /// Backs OperationMode. The property applies no validation, so any enum value is accepted,
        /// including values outside the named members.
        /// </summary>
        private Interfaces.TotalStation.Targets.LaserPointerOperationMode _operationMode;

        public Interfaces.TotalStation.Targets.LaserPointerOperationMode OperationMode
        {
            get
            {
                return _operationMode;
            }
            set
            {
                _operationMode = value;
            }
        }

        #endregion
    }
}
