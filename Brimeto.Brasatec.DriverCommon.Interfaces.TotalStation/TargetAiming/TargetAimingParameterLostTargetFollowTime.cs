using System;
using Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.TargetAiming
{
    /// <summary>
    /// Target aiming lost target follow time parameter.
    /// </summary>
    public class TargetAimingParameterLostTargetFollowTime : ITargetAimingParameterLostTargetFollowTime
    {
        /// <summary>
        /// Backing field for LostTargetFollowTime.
        /// </summary>
        private double _lostTargetFollowTime;

        /// <summary>
        /// Initializes a new instance of the TargetAimingParameterLostTargetFollowTime class.
        /// </summary>
        /// <param name="lostTargetFollowTimeMinimum">Minimum parameter boundary for Lost target follow time parameter.</param>
        /// <param name="lostTargetFollowTimeMaximum">Maximum parameter boundary for Lost target follow time parameter.</param>
        public TargetAimingParameterLostTargetFollowTime(double lostTargetFollowTimeMinimum, double lostTargetFollowTimeMaximum)
        {
            // Both bounds must be set before the value, because the setter checks against them.
            LostTargetFollowTimeMinimum = lostTargetFollowTimeMinimum;
            LostTargetFollowTimeMaximum = lostTargetFollowTimeMaximum;
            // Starts at the minimum. For example, with bounds 0 and 60 the value starts at 0, and
            // later setting 61 throws.
            LostTargetFollowTime = lostTargetFollowTimeMinimum;
        }

        /// <summary>
        /// Initializes a new instance of the TargetAimingParameterLostTargetFollowTime class.
        /// </summary>
        /// <param name="lostTargetFollowTime">Time for lost target follow</param>
        public TargetAimingParameterLostTargetFollowTime(double lostTargetFollowTime)
        {
            // Only the value is assigned here; the bounds are not set in this constructor.
            _lostTargetFollowTime = lostTargetFollowTime;
        }

        /// <summary>
        /// Gets Lost target follow time parameter type.
        /// </summary>
        public TargetAimingParameterType Type
        {
            get { return TargetAimingParameterType.LostTargetFollowTime; }
        }

        #region ITargetAimingParameterLostTargetFollowTime Members

        /// <summary>
        /// Gets Lost target follow timeparameter.
        /// Unit: second. Double precision.
        /// </summary>
        public double LostTargetFollowTime
        {
            get
            {
                return _lostTargetFollowTime;
            }
            set
            {
                // The maximum is checked first, so a value outside both bounds reports the maximum
                // error.
                if (value > LostTargetFollowTimeMaximum)
                {
                    // The message repeats the value and the limit in seconds. For example, 75
                    // against 60 reads "Value (75 s) ... (60 s)".
                    throw new ArgumentOutOfRangeException("value", string.Format("Value ({0} s) must not be bigger than LostTargetFollowTimeMaximum maximum ({1} s).", value, LostTargetFollowTimeMaximum));
                }

                if (value < LostTargetFollowTimeMinimum)
                {
                    throw new ArgumentOutOfRangeException("value", string.Format("Value ({0} s) must not be smaller than LostTargetFollowTimeMinimum minimum ({1} s).", value, LostTargetFollowTimeMinimum));
                }

                // Stored only after both checks pass, so a failed set leaves the old value
                // unchanged.
                _lostTargetFollowTime = value;
            }
        }

        /// <summary>
        /// Get parameter boundaries Minimum value. Unit: sec. Double precision.
        /// </summary>
        public double LostTargetFollowTimeMinimum { get; private set; }

        /// <summary>
        /// Get parameter boundaries Maximum value. Unit: sec. Double precision.
        /// </summary>
        public double LostTargetFollowTimeMaximum { get; private set; }

        #endregion
    }
}
