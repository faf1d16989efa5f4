namespace Brimeto.Brasatec.Interfaces.Vision.Focus
{
    public enum FocusState
    {
        AtStart = 0,
        FocusFinished = 1,
        Focusing = 2,
        Idle = 3,
    }
}
