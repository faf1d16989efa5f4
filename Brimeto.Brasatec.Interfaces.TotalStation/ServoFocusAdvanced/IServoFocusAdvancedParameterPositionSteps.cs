using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced
{
    public interface IServoFocusAdvancedParameterPositionSteps : IServoFocusAdvancedParameter
    {
        int MaximumPositionSteps { get; }

        int MinimumPositionSteps { get; }

        int PositionSteps { get; set; }
    }
}
