using System;

namespace Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart
{
    public class RtxInitializationStateChangedEventArgs : EventArgs
    {
        public RtxInitializationStateChangedEventArgs(RtxInitializationState state)
        {
            State = state;
        }

        public RtxInitializationState State { get; private set; }
    }

    public enum RtxInitializationState
    {
        NotStarted,
        Initializable,
        NotInitializable,
        Initializing,
        Initialized,
        Canceled,
    }
}
