namespace Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced
{
    public interface IServoFocusAdvancedParameter
    {
        ServoFocusParameterType Type { get; }
    }
}
