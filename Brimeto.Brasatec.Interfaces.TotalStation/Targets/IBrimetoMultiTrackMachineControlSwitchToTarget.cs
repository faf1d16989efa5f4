namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    /// <summary>
    /// A MultiTrack machine control target that the instrument switches to at a given position.
    /// </summary>
    public interface IBrimetoMultiTrackMachineControlSwitchToTarget : IPrismIdTarget
    {
        SphericalAngles Position { get; set; }
    }
}
