using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IBrasatecIdleData : IBrasatecInterface
    {
        Brasatec.Interfaces.StreamingState CurrentStreamingState { get; }


        IAsyncResult BeginStartStreamingIdleData(AsyncCallback asyncCallback);

        IAsyncResult BeginStartStreamingIdleData(AsyncCallback asyncCallback, object state);

        IAsyncResult BeginStopStreamingIdleData(AsyncCallback asyncCallback);

        IAsyncResult BeginStopStreamingIdleData(AsyncCallback asyncCallback, object state);

        void EndStartStreamingIdleData(IAsyncResult asyncResult);

        void EndStopStreamingIdleData(IAsyncResult asyncResult);

        void StartStreamingIdleData();

        void StopStreamingIdleData();

        event EventHandler<IdleDataChangedEventArgs> IdleDataChanged;

        event EventHandler<Brasatec.Interfaces.StreamingStateChangedEventArgs> StreamingStateChanged;
    }
}
