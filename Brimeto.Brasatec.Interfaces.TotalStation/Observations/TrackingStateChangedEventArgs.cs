/*
 * Carries the new tracking state to event handlers; the private setter means the value is fixed
 * once the constructor sets it.
 */
using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public class TrackingStateChangedEventArgs : EventArgs
    {
        private TrackingState trackingState;

        public TrackingStateChangedEventArgs(TrackingState state)
        {
            TrackingState = state;
        }

        public TrackingState TrackingState
        {
            get { return trackingState; }
            private set { trackingState = value; }
        }

        
    }
}
