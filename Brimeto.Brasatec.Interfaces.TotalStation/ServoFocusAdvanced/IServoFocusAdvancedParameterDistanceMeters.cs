using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced
{
    public interface IServoFocusAdvancedParameterDistanceMeters : IServoFocusAdvancedParameter
    {
        double DistanceMeters { get; set; }
    }
}
