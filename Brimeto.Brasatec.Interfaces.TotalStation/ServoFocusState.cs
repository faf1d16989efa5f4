namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public enum ServoFocusState
    {
        Busy = 0,
        Focusing = 1,
        Idle = 2,
        Ready = 3,
    }
}
