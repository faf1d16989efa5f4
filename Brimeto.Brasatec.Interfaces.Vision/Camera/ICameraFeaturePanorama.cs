using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;
using System;
using System.Collections.Generic;
using System.Threading;

namespace Brimeto.Brasatec.Interfaces.Vision.Camera
{
    public interface ICameraFeaturePanorama : Brimeto.Brasatec.Interfaces.Vision.Camera.ICameraFeature
    {
        PanoramaState State { get; }

        IAsyncResult BeginStartPanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters, AsyncCallback callback);

        IAsyncResult BeginStartPanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters, AsyncCallback callback, object state);

        IAsyncResult BeginStopPanorama(AsyncCallback callback);

        IAsyncResult BeginStopPanorama(AsyncCallback callback, object state);

        void EndStartPanorama(IAsyncResult asyncResult);

        void EndStopPanorama(IAsyncResult asyncResult);

        IPanoramaEstimate EstimatePanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters);

        void StartPanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters);

        void StopPanorama();

        event EventHandler<PanoramaUpdateEventArgs> PanoramaImage;

        event EventHandler<PanoramaStateChangedEventArgs> PanoramaStateChanged;

        event EventHandler<PanoramaStatusUpdateEventArgs> PanoramaStatusUpdate;
    }
}
