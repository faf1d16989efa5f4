using Brimeto.Brasatec.Interfaces;
using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.InternalMotionSensor
{
    public interface IBrasatecInternalMotionSensor : IBrasatecInterface
    {
        StreamingState StreamingState { get; }

        IAsyncResult BeginStartStreaming(AsyncCallback callback);

        IAsyncResult BeginStartStreaming(AsyncCallback callback, object state);

        IAsyncResult BeginStopStreaming(AsyncCallback callback);

        IAsyncResult BeginStopStreaming(AsyncCallback callback, object state);

        void EndStartStreaming(IAsyncResult asyncResult);

        void EndStopStreaming(IAsyncResult asyncResult);

        void StartStreaming();

        void StopStreaming();

        event EventHandler<Brimeto.Brasatec.Interfaces.TotalStation.InternalMotionSensor.MotionObservationEventArgs> NewMotionObservations;

        event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;
    }
}
