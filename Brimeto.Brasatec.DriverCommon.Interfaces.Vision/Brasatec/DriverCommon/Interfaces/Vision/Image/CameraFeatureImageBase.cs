using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image {
	/// <summary>
	/// Base for single-image features: rejects a second capture while one is running, and derived
	/// classes supply the capture itself.
	/// </summary>
	public abstract class CameraFeatureImageBase : ICameraFeatureImage {
		private bool m_Capturing;
		private readonly object m_CaptureLock = new object();

		public abstract bool IsSupported(CaptureParameterType captureParameterType);

		public abstract ICaptureParameter CreateCaptureParameter(CaptureParameterType type);

		public Brimeto.Brasatec.Interfaces.Vision.Camera.CameraFeatureType FeatureType {
			get {
				return Brimeto.Brasatec.Interfaces.Vision.Camera.CameraFeatureType.Image;
			}
		}

		public abstract IEnumerable<CaptureParameterType> ListSupportedCaptureParameterTypes();

		/// Capture a single image using the default capture parameter settings.
		/// 
		/// <returns><see cref="ICapture"/></returns>
		public ICapture CaptureImage() {
			// The check and the set happen under one lock, so only one thread can mark capturing.
			lock (m_CaptureLock) {
				if (m_Capturing)
					throw new SensorBusyException("Capture image already running");
				m_Capturing = true;
			}

			try {
				// The finally always clears it, even if the capture throws, and
				// the feature never stays busy.
				return CaptureImageInternal();
			}
			finally {
				m_Capturing = false;
			}
		}
		
		/// Capture a single image using the given capture parameters.
		/// <param name="captureParameters">Settings to use for the image capture.</param>
		/// 
		/// <returns><see cref="ICapture"/></returns>
		public ICapture CaptureImage(IEnumerable<IImageCaptureParameter> captureParameters) {
			// Both overloads share the same flag, so a default capture and a parameterized capture
			// also exclude each other.
			lock (m_CaptureLock) {
				if (m_Capturing)
					throw new SensorBusyException("Capture image already running");
				m_Capturing = true;
			}

			try {
				return CaptureImageInternal(captureParameters);
			}
			finally {
				m_Capturing = false;
			}
		}

		/// Internal method to Request a single image using the default capture parameter settings
		/// 
		/// <returns><see cref="ICapture"/></returns>
		protected abstract ICapture CaptureImageInternal();
		
		/// Internal method to Request a single image using the given capture parameters.
		/// 
		/// <param name="captureParameters">Settings to use for the image capture.</param>
		/// <returns><see cref="ICapture"/></returns>
		protected abstract ICapture CaptureImageInternal(IEnumerable<IImageCaptureParameter> captureParameters);

		/// 
		/// Async methods
		/// 

		/// 
		///	Starts an asynchronous operation to request a single image, utilizing 
		///	the default capture parameter settings.
		/// 
		///	<param name="callback">AsyncCallback delegate.</param>
		///	<param name="state">Object that contains information about the capture.</param>
		public virtual IAsyncResult BeginCaptureImage(AsyncCallback callback, Object state){
			// The asynchronous form goes through CaptureImage, so it is subject to the same busy
			// check and throws SensorBusyException via EndCaptureImage.
			return AsyncHelper.BeginMethod<ICapture>(CaptureImage, callback, state);
		}

		/// 
		///	Starts an asynchronous operation to request a single image, 
		///	utilizing the given capture parameters.
		/// 
		/// <param name="captureParameters">Settings to use for the image capture.</param>
		///	<param name="callback">AsyncCallback delegate.</param>
		///	<param name="state">Object that contains information about the capture.</param>
		public virtual IAsyncResult BeginCaptureImage(IEnumerable<IImageCaptureParameter> captureParameters, AsyncCallback callback, Object state){
			return AsyncHelper.BeginMethod<IEnumerable<IImageCaptureParameter>, ICapture>(CaptureImage, captureParameters, callback, state);
		}

		/// <summary>
		/// Ends the asynchronous operation to capture the image.
		/// </summary>
		/// <param name="asyncResult">Async result associated with the operation.  Use the result to discover if an exception occured.</param>
		/// <returns><see cref="ICapture"/></returns>
		public virtual ICapture EndCaptureImage(IAsyncResult asyncResult) {
			// Returns the captured image, or rethrows the exception the capture raised.
			return AsyncHelper.EndMethod<ICapture>(asyncResult);
		}
	}
}
