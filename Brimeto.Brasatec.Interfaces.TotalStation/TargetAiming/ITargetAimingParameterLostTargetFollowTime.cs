/*
 * Declares a target-aiming parameter with a settable lost-target follow time and read-only minimum
 * and maximum values.
 */
using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming
{
    public interface ITargetAimingParameterLostTargetFollowTime : ITargetAimingParameter
    {
        /// <summary>
        /// The interface does not enforce the minimum and maximum on this setter.
        /// </summary>
        double LostTargetFollowTime { get; set; }

        double LostTargetFollowTimeMaximum { get; }

        double LostTargetFollowTimeMinimum { get; }
    }
}
