using Brimeto.Brasatec.Interfaces;
using System;
using System.Threading;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public interface IBrasatecIdleAngles : IBrasatecInterface
    {
        StreamingState CurrentStreamingState { get; }


        IAsyncResult BeginGetIdleAngles(AsyncCallback callback);

        IAsyncResult BeginGetIdleAngles(AsyncCallback callback, Object state);

        IAsyncResult BeginStartStreamingIdleAngles(AsyncCallback asyncCallback);

        IAsyncResult BeginStartStreamingIdleAngles(AsyncCallback asyncCallback, Object state);

        IAsyncResult BeginStopStreamingIdleAngles(AsyncCallback asyncCallback);

        IAsyncResult BeginStopStreamingIdleAngles(AsyncCallback asyncCallback, Object state);

        SphericalAngles EndGetIdleAngles(IAsyncResult asyncResult);

        void EndStartStreamingIdleAngles(IAsyncResult asyncResult);

        void EndStopStreamingIdleAngles(IAsyncResult asyncResult);

        SphericalAngles GetIdleAngles();

        void StartStreamingIdleAngles();

        void StopStreamingIdleAngles();

        event EventHandler<IdleAnglesEventArgs> IdleAnglesChanged;

        event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;
    }
}
