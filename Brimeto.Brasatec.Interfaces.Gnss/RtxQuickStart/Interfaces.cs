using System;

namespace Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart
{
    public interface IBrasatecRtxQuickStartBeta : IBrasatecInterface
    {
        event EventHandler<RtxInitializationStateChangedEventArgs> RtxInitializationStateChanged;
        RtxInitializationState CurrentState { get; }
        void InitRtxReferencePosition(Coordinates coordinates);
        IAsyncResult BeginInitRtxReferencePosition(Coordinates coordinates, AsyncCallback callback, object state);
        IAsyncResult BeginInitRtxReferencePosition(Coordinates coordinates, AsyncCallback callback);
        void EndInitRtxReferencePosition(IAsyncResult asyncResult);
        void CompleteInitialization();
        IAsyncResult BeginCompleteInitialization(AsyncCallback asyncCallback, object state);
        IAsyncResult BeginCompleteInitialization(AsyncCallback asyncCallback);
        void EndCompleteInitialization(IAsyncResult asyncResult);
        void CancelInitRtxReferencePosition();
        IAsyncResult BeginCancelInitRtxReferencePosition(AsyncCallback asyncCallback, object state);
        IAsyncResult BeginCancelInitRtxReferencePosition(AsyncCallback asyncCallback);
        void EndCancelInitRtxReferencePosition(IAsyncResult asyncResult);
    }
}
