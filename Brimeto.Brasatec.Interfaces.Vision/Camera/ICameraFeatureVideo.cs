using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Video;
using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Vision.Camera
{
    public interface ICameraFeatureVideo : Brimeto.Brasatec.Interfaces.Vision.Camera.ICameraFeature
    {
        StreamingState VideoStreamingState { get; }

        IAsyncResult BeginChangeVideo(IEnumerable<IVideoCaptureParameter> captureParameters, AsyncCallback callback, Object state);

        IAsyncResult BeginStartVideo(IEnumerable<IVideoCaptureParameter> videoCaptureParameters, AsyncCallback callback, Object state);

        IAsyncResult BeginStopVideo(AsyncCallback callback, Object state);

        void ChangeVideo(IEnumerable<IVideoCaptureParameter> captureParameters);

        void EndChangeVideo(IAsyncResult asyncResult);

        void EndStartVideo(IAsyncResult asyncResult);

        void EndStopVideo(IAsyncResult asyncResult);

        void StartVideo(IEnumerable<IVideoCaptureParameter> captureParameters);

        void StopVideo();

        event EventHandler<StreamingStateChangedEventArgs> VideoStreamingStateChanged;

        event EventHandler<VideoStreamingUpdateEventArgs> VideoUpdate;
    }
}
