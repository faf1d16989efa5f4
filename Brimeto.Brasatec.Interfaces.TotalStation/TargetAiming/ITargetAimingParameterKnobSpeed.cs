using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming
{
    public interface ITargetAimingParameterKnobSpeed : ITargetAimingParameter
    {
        KnobSpeedMode KnobSpeed { get; set; }
    }
}
