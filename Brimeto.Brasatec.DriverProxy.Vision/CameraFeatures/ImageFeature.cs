/*
 * Adapts a native image capture proxy to ICameraFeatureImage. Both capture overloads pass the
 * proxy's result through CreateCapture, which wraps a visual capture in an ImageCapture and yields
 * null for any other type. Parameters are first converted to a proxy vector by CameraAdapter. The
 * Begin/End methods run the synchronous overloads through AsyncHelper.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace CameraFeatures
{
    /// <summary>
    ///     The feature image.
    /// </summary>
    internal class ImageFeature : CameraFeatureAdapter, ICameraFeatureImage
    {
        #region Construction/Finalization

        /// <summary>
        /// The base class receives the proxy together with CameraFeatureType.Image, and a typed
        /// reference is kept for the capture calls.
        /// </summary>
        public ImageFeature(ICameraFeatureImageProxy proxy)
            : base(CameraFeatureType.Image, proxy)
        {
            _proxy = proxy;
        }

        #endregion Construction/Finalization

        #region Attributes

        private readonly ICameraFeatureImageProxy _proxy;

        #endregion Attributes

        #region implement ICameraFeatureImage

        public ICapture CaptureImage()
        {
            // Captures with the proxy's own settings. The result can be null, as decided in
            // CreateCapture.
            return CreateCapture(_proxy.captureImage());
        }

        public ICapture CaptureImage(IEnumerable<IImageCaptureParameter> captureParameters)
        {
            // The null check has to come before the conversion, which needs a sequence to work on.
            if (captureParameters == null)
            {
                throw new ArgumentNullException("captureParameters");
            }
            // Interface parameters are turned into a proxy vector before the proxy call.
            ICaptureParameterVector cppVec = CameraAdapter.ToProxyVector(captureParameters);
            return CreateCapture(_proxy.captureImage(cppVec));
        }


        /// <summary>
        /// Internal and static, so code elsewhere in the assembly can wrap a capture proxy without
        /// an ImageFeature instance.
        /// </summary>
        internal static ICapture CreateCapture(ICaptureProxy captureProxy)
        {
            switch (captureProxy.getCaptureType())
            {
                case CaptureTypeProxy.VISUAL_CAPTURE:
                    // The ImageCapture wraps a clone of the proxy, not the instance the proxy
                    // returned.
                    return new ImageCapture(captureProxy.clone());
                default:
                    // Any type other than VISUAL_CAPTURE gives null, so callers of both
                    // CaptureImage overloads must handle a null result.
                    return null;
            }
        }

        #region Asynchron Methods

        public IAsyncResult BeginCaptureImage(AsyncCallback callback, Object state)
        {
            return AsyncHelper.BeginMethod(() => CaptureImage(), callback, state);
        }

        public IAsyncResult BeginCaptureImage(IEnumerable<IImageCaptureParameter> captureParameters, AsyncCallback callback, Object state)
        {
            // The null check on captureParameters runs inside the lambda, so its exception belongs
            // to the asynchronous operation.
            return AsyncHelper.BeginMethod(() => CaptureImage(captureParameters), callback, state);
        }

        public ICapture EndCaptureImage(IAsyncResult asyncResult)
        {
            // The result can be null, just as with the synchronous CaptureImage.
            return AsyncHelper.EndMethod<ICapture>(asyncResult);
        }

        #endregion

        #endregion implement ICameraFeatureImage
    }
}
