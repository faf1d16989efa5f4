/*
 * Represents a direct-reflex target whose search range is a min/max pair held inside fixed limits.
 * The limits are set once, in the constructor. The two range setters then enforce the limits and
 * keep min no greater than max by dragging the other bound along. UseWeakSignal is a plain flag
 * with no checks.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

    public class DefaultDirectReflexAdvancedTarget : DefaultDirectReflexTarget, Interfaces.TotalStation.Targets.IDirectReflexAdvancedTarget
    {
        #region Constructors

        /// <summary>
        /// Both initial bounds must lie within the limits, or the setters throw
        /// ArgumentOutOfRangeException.
        /// </summary>
        public DefaultDirectReflexAdvancedTarget(double searchRangeMinLimit, double searchRangeMaxLimit, double initialSearchRangeMin, double initialSearchRangeMax)
            : base(Interfaces.TotalStation.Targets.TargetType.DirectReflexAdvancedTarget)
        {
            // The limits are assigned first because both range setters compare against them.
            DRSearchRangeMinLimit = searchRangeMinLimit;
            DRSearchRangeMaxLimit = searchRangeMaxLimit;
            DRSearchRangeMin = initialSearchRangeMin;
            DRSearchRangeMax = initialSearchRangeMax;
        }

        #endregion

        #region IDirectReflexAdvancedTarget Members

        public bool UseWeakSignal { get; set; }

        public double DRSearchRangeMinLimit { get; private set; }

        public double DRSearchRangeMaxLimit { get; private set; }

        private double _drSearchRangeMin;

        public double DRSearchRangeMin
        {
            get
            {
                return _drSearchRangeMin;
            }
            set
            {
                if (value < DRSearchRangeMinLimit)
                {
                    throw new System.ArgumentOutOfRangeException("value", "Value must not be smaller than DR search range min limit.");
                }
                if (value > DRSearchRangeMaxLimit)
                {
                    throw new System.ArgumentOutOfRangeException("value", "Value must not be bigger than DR search range max limit.");
                }
                // Raising min above the current max drags max up to the same value. Example: with
                // range 10..50, setting min to 70 gives 70..70.
                if (value > DRSearchRangeMax)
                {
                    DRSearchRangeMax = value;
                }
                _drSearchRangeMin = value;
            }
        }

        private double _drSearchRangeMax;

        public double DRSearchRangeMax
        {
            get
            {
                return _drSearchRangeMax;
            }
            set
            {
                if (value > DRSearchRangeMaxLimit)
                {
                    throw new System.ArgumentOutOfRangeException("value", "Value must not be bigger than DR search range max limit.");
                }
                if (value < DRSearchRangeMinLimit)
                {
                    throw new System.ArgumentOutOfRangeException("value", "Value must not be smaller than DR search range min limit.");
                }
                // Lowering max below the current min drags min down. Example: with range 10..50,
                // setting max to 5 gives 5..5.
                if (value < DRSearchRangeMin)
                {
                    DRSearchRangeMin = value;
                }
                _drSearchRangeMax = value;
            }
        }

        #endregion
    }
}
