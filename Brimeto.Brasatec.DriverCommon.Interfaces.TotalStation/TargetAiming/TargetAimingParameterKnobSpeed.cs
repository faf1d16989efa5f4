using System;
using Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.TargetAiming
{
    /// <summary>
    /// Target aiming KnobSpeed parameter.
    /// </summary>
    public class TargetAimingParameterKnobSpeed : ITargetAimingParameterKnobSpeed
    {
        /// <summary>
        /// Initializes a new instance of the TargetAimingParameterKnobSpeed class.
        /// </summary>
        /// <param name="knobSpeedMode">Knob speed mode <see cref="KnobSpeedMode"/></param>
        public TargetAimingParameterKnobSpeed(KnobSpeedMode knobSpeedMode)
        {
            // Any KnobSpeedMode value is accepted; nothing here checks it.
            KnobSpeed = knobSpeedMode;
        }

        /// <summary>
        /// Gets knob speed parameter type.
        /// </summary>
        public TargetAimingParameterType Type
        {
            // Fixed type, so a consumer can cast by this value to ITargetAimingParameterKnobSpeed.
            get { return TargetAimingParameterType.KnobSpeed; }
        }

        #region ITargetAimingParameterKnobSpeed Members

        /// <summary>
        /// Gets or sets knob speed mode.
        /// </summary>
        public KnobSpeedMode KnobSpeed
        {
            // Plain auto property with no range checks.
            get;
            set;
        }

        #endregion
    }
}
