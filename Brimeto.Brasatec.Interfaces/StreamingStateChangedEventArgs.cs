using System;

namespace Brimeto.Brasatec.Interfaces
{
    /// <summary>
    /// A data stream changed its state.
    /// </summary>
    public class StreamingStateChangedEventArgs : EventArgs
    {
        public StreamingStateChangedEventArgs(StreamingState streamingState)
        {
            StreamingState = streamingState;
        }

        public StreamingState StreamingState { get; private set; }
    }
}
