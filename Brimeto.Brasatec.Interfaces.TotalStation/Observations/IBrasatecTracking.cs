using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IBrasatecTracking : IBrasatecInterface
    {
        TrackingState TrackingState { get; }

        IAsyncResult BeginStartTracking(AsyncCallback callback);

        IAsyncResult BeginStartTracking(AsyncCallback callback, object state);

        IAsyncResult BeginStartTracking(TrackingMode speed, AsyncCallback callback);

        IAsyncResult BeginStartTracking(TrackingMode speed, AsyncCallback callback, object state);

        IAsyncResult BeginStopTracking(AsyncCallback callback);

        IAsyncResult BeginStopTracking(AsyncCallback callback, object state);

        void EndStartTracking(IAsyncResult asyncResult);

        void EndStopTracking(IAsyncResult asyncResult);

        bool IsSupported(TrackingMode mode);

        bool IsTargetSupported(Brimeto.Brasatec.Interfaces.TotalStation.Targets.ITarget target);

        bool IsTargetSupported(Brimeto.Brasatec.Interfaces.TotalStation.Targets.ITarget target, TrackingMode speed);

        IEnumerable<TrackingMode> ListSupportedTrackingModes();

        void StartTracking();

        void StartTracking(TrackingMode speed);

        void StopTracking();

        event EventHandler<TrackingObservationsEventArgs> NewTrackingObservations;

        event EventHandler<TrackingStateChangedEventArgs> TrackingStateChanged;
    }
}
