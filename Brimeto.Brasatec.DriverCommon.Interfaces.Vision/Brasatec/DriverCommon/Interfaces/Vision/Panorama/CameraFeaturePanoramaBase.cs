/*
 * Base class for a camera's panoramic feature. It always reports its feature type as Panoramic,
 * keeps the panorama state, and raises PanoramaStateChanged whenever that state actually changes.
 * Derived classes raise the image and status events through the protected Fire methods, and they
 * supply estimation, start and stop. The Begin/End pairs hand StartPanorama and StopPanorama to
 * AsyncHelper, and each Begin call's IAsyncResult is finished by the matching End call. All three
 * event fields are updated with a lock-free compare-exchange loop and are copied to a local before
 * they are invoked.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Panorama {
	public abstract class CameraFeaturePanoramaBase : ICameraFeaturePanorama {
		/// <summary>
		/// The current panorama state, written only through the State setter so that every change
		/// goes past the event check.
		/// </summary>
		private PanoramaState m_state;
		private EventHandler<PanoramaStateChangedEventArgs> m_panoramaStateChanged;
		/// <summary>
		/// Only FirePanoramaCompleteEvent sets this, and each call overwrites the previous value.
		/// </summary>
		protected Exception Exception;
		public abstract bool IsSupported(CaptureParameterType captureParameterType);

		public abstract ICaptureParameter CreateCaptureParameter(CaptureParameterType type);

		public abstract IEnumerable<CaptureParameterType> ListSupportedCaptureParameterTypes();

		public CameraFeatureType FeatureType {
			get {
				return CameraFeatureType.Panoramic;
			}
		}

		public event EventHandler<PanoramaStateChangedEventArgs> PanoramaStateChanged {
			add {
				EventHandler<PanoramaStateChangedEventArgs> original;
				EventHandler<PanoramaStateChangedEventArgs> current;
				// The loop reads the delegate list, builds a combined copy and swaps it in only if
				// the field still holds what was read. If another thread subscribed or
				// unsubscribed in between, CompareExchange returns a different delegate and the
				// loop retries, so no concurrent change is lost.
				do {
					original = m_panoramaStateChanged;
					current = (EventHandler<PanoramaStateChangedEventArgs>)Delegate.Combine(original, value);
				} while (original != Interlocked.CompareExchange<EventHandler<PanoramaStateChangedEventArgs>>(ref m_panoramaStateChanged, current, original));
			}
			remove {
				EventHandler<PanoramaStateChangedEventArgs> original;
				EventHandler<PanoramaStateChangedEventArgs> current;
				do {
					original = m_panoramaStateChanged;
					// Delegate.Remove returns the list unchanged when value is not subscribed, and
					// null once the last handler is gone; a null list means no subscribers to the
					// Fire methods and the State setter.
					current = (EventHandler<PanoramaStateChangedEventArgs>)Delegate.Remove(original, value);
				} while (original != Interlocked.CompareExchange<EventHandler<PanoramaStateChangedEventArgs>>(ref m_panoramaStateChanged, current, original));
			}
		}

		private EventHandler<PanoramaUpdateEventArgs> m_panoramaImage;

		public event EventHandler<PanoramaUpdateEventArgs> PanoramaImage {
			add {
				EventHandler<PanoramaUpdateEventArgs> original;
				EventHandler<PanoramaUpdateEventArgs> current;
				// This uses the same compare-exchange loop as PanoramaStateChanged.
				do {
					original = m_panoramaImage;
					current = (EventHandler<PanoramaUpdateEventArgs>)Delegate.Combine(original, value);
				} while (original != Interlocked.CompareExchange<EventHandler<PanoramaUpdateEventArgs>>(ref m_panoramaImage, current, original));
			}
			remove {
				EventHandler<PanoramaUpdateEventArgs> original;
				EventHandler<PanoramaUpdateEventArgs> current;
				do {
					original = m_panoramaImage;
					current = (EventHandler<PanoramaUpdateEventArgs>)Delegate.Remove(original, value);
				} while (original != Interlocked.CompareExchange<EventHandler<PanoramaUpdateEventArgs>>(ref m_panoramaImage, current, original));
			}
		}

		private EventHandler<PanoramaStatusUpdateEventArgs> m_panoramaStatusUpdate;

		public event EventHandler<PanoramaStatusUpdateEventArgs> PanoramaStatusUpdate {
			add {
				EventHandler<PanoramaStatusUpdateEventArgs> original;
				EventHandler<PanoramaStatusUpdateEventArgs> current;
				// This uses the same compare-exchange loop as PanoramaStateChanged.
				do {
					original = m_panoramaStatusUpdate;
					current = (EventHandler<PanoramaStatusUpdateEventArgs>)Delegate.Combine(original, value);
				} while (original != Interlocked.CompareExchange<EventHandler<PanoramaStatusUpdateEventArgs>>(ref m_panoramaStatusUpdate, current, original));
			}
			remove {
				EventHandler<PanoramaStatusUpdateEventArgs> original;
				EventHandler<PanoramaStatusUpdateEventArgs> current;
				do {
					original = m_panoramaStatusUpdate;
					current = (EventHandler<PanoramaStatusUpdateEventArgs>)Delegate.Remove(original, value);
				} while (original != Interlocked.CompareExchange<EventHandler<PanoramaStatusUpdateEventArgs>>(ref m_panoramaStatusUpdate, current, original));
			}
		}

		protected void FirePanoramaImageUpdate(PanoramaUpdateEventArgs args) {
			// Copying the field to a local means a concurrent unsubscribe cannot null it between
			// the check and the call. Handlers run synchronously on the caller's thread, and their
			// exceptions reach the caller.
			EventHandler<PanoramaUpdateEventArgs> handler = m_panoramaImage;
			if (handler == null)
				return;
			handler(this, args);
		}

		protected void FirePanoramaStatusUpdate(PanoramaStatusUpdateEventArgs args) {
			// This uses the same local-copy pattern as FirePanoramaImageUpdate.
			EventHandler<PanoramaStatusUpdateEventArgs> handler = m_panoramaStatusUpdate;
			if (handler == null)
				return;
			handler(this, args);
		}

		protected void FirePanoramaCompleteEvent(BrasatecException exception) {
			// The exception is only stored here; no event is raised from this method, and a null
			// argument clears the field.
			Exception = exception;
		}

		public virtual PanoramaState State {
			get {
				return m_state;
			}
			protected set {
				// Assigning the current value returns early, so a repeated Running-to-Running
				// assignment raises nothing; only a real change notifies subscribers.
				if (m_state == value)
					return;
				m_state = value;
				var stateChangedHandler = m_panoramaStateChanged;
				if (stateChangedHandler == null)
					return;
				// The event args carry the new state, which was just stored.
				stateChangedHandler(this, new PanoramaStateChangedEventArgs(m_state));
			}
		}

		public abstract IPanoramaEstimate EstimatePanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters);

		public abstract void StartPanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters);

		public virtual IAsyncResult BeginStartPanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters, AsyncCallback callback, object state) {
			// AsyncHelper receives StartPanorama with its parameters; the returned IAsyncResult is
			// the one EndStartPanorama expects.
			return AsyncHelper.BeginMethod<IEnumerable<IPanoramicCaptureParameter>>(StartPanorama, captureParameters, callback, state);
		}
		public virtual IAsyncResult BeginStartPanorama(IEnumerable<IPanoramicCaptureParameter> captureParameters, AsyncCallback callback) {
			// This overload forwards null as the state object.
			return BeginStartPanorama(captureParameters, callback, null);
		}
		public virtual void EndStartPanorama(IAsyncResult asyncResult) {
			AsyncHelper.EndMethod(asyncResult);
		}

		public abstract void StopPanorama();

		public virtual IAsyncResult BeginStopPanorama(AsyncCallback callback, object state) {
			// The explicit Action gives the method group a definite delegate type for BeginMethod.
			return AsyncHelper.BeginMethod(new Action(StopPanorama), callback, state);
		}
		public virtual IAsyncResult BeginStopPanorama(AsyncCallback callback) {
			return BeginStopPanorama(callback, null);
		}
		public virtual void EndStopPanorama(IAsyncResult asyncResult) {
			AsyncHelper.EndMethod(asyncResult);
		}
	}
}
