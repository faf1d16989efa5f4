using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Subscriptions;
using System;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Tilt
{
    public interface IBrasatecTilt : IBrasatecInterface
    {
        StreamingState StreamingState { get; set; }

        IAsyncResult BeginGetTilt(AsyncCallback callback);

        IAsyncResult BeginGetTilt(AsyncCallback callback, object state);

        IAsyncResult BeginStartStreamingTiltValues(AsyncCallback callback);

        IAsyncResult BeginStartStreamingTiltValues(AsyncCallback callback, object state);

        IAsyncResult BeginStopStreamingTiltValues(AsyncCallback callback);

        IAsyncResult BeginStopStreamingTiltValues(AsyncCallback callback, object state);

        LevelTilt EndGetTilt(IAsyncResult asyncResult);

        void EndStartStreamingTiltValues(IAsyncResult asyncResult);

        void EndStopStreamingTiltValues(IAsyncResult asyncResult);

        LevelTilt GetTilt();

        bool IsSupported(TiltState tiltState);

        System.Collections.Generic.IEnumerable<TiltState> ListSupportedTiltStates();

        void StartStreamingTiltValues();

        void StopStreamingTiltValues();

        event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;

        event EventHandler<TiltChangedEventArgs> TiltChanged;

        event EventHandler<TiltStateChangedEventArgs> TiltStateChanged;
    }
}
