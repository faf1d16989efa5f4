namespace Brimeto.Brasatec.Interfaces
{
    public enum StreamingState
    {
        Active = 0,
        Disconnected = 1,
        Finished = 2,
        Idle = 3,
        NoStreaming = 4,
        NotConnected = 5,
        Ready = 6,
        Running = 7,
        Started = 8,
        Starting = 9,
        StartPending = 10,
        Stopped = 11,
        StopPending = 12,
        Stopping = 13,
        Streaming = 14,
        StreamingOff = 15,
        Uninitialized = 16,
        Unknown = 17,
    }
}
