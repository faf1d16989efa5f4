namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public enum TrackingState
    {
        NotTracking = 0,
        Start = 1,
        Starting = 2,
        Stop = 3,
        Stopped = 4,
        Stopping = 5,
        Tracking = 6,
    }
}
