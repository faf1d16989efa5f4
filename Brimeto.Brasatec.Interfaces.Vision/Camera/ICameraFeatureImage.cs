using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using System;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.Vision.Camera
{
    public interface ICameraFeatureImage : Brimeto.Brasatec.Interfaces.Vision.Camera.ICameraFeature
    {
        IAsyncResult BeginCaptureImage(AsyncCallback callback, Object state);

        IAsyncResult BeginCaptureImage(IEnumerable<IImageCaptureParameter> captureParameters, AsyncCallback callback, Object state);

        ICapture CaptureImage();

        ICapture CaptureImage(IEnumerable<IImageCaptureParameter> captureParameters);

        ICapture EndCaptureImage(IAsyncResult asyncResult);
    }
}
