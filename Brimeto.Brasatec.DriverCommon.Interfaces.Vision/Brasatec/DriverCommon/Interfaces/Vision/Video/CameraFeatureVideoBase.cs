/*
 * Supplies the shared plumbing for a camera's video feature. The Begin and End pairs hand the
 * abstract StartVideo, StopVideo and ChangeVideo operations to AsyncHelper, while subclasses
 * supply the actual work and the capability queries. Subclasses report progress through the
 * protected VideoStreamingState setter, which raises VideoStreamingStateChanged only on a real
 * change. They also report through OnVideoUpdate, which forwards update arguments to VideoUpdate
 * subscribers. Each End method passes its IAsyncResult to AsyncHelper.EndMethod, so it expects the
 * object returned by the matching Begin call.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Video;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Video
{
	/// <summary>
	/// Base implementation of the Asynchronous Method Pattern 
	/// </summary>
	public abstract class CameraFeatureVideoBase : ICameraFeatureVideo
	{
		/// <summary>
		/// Starts as NotConnected; only the protected VideoStreamingState setter changes it, which
		/// keeps each change paired with an event.
		/// </summary>
		private StreamingState mState = StreamingState.NotConnected;

		protected CameraFeatureVideoBase()
		{
		}

		public event EventHandler<VideoStreamingUpdateEventArgs> VideoUpdate;

		public event EventHandler<StreamingStateChangedEventArgs> VideoStreamingStateChanged;

		public StreamingState VideoStreamingState
		{
			get
			{
				return mState;
			}
		    protected set
			{
				// Setting the current state again does nothing, so subscribers see one event per
				// actual transition; for example, setting NotConnected on a fresh instance raises
				// no event.
				if (value != mState)
				{
				    mState = value;
			        // The event carries mState after assignment, so handlers that read
			        // VideoStreamingState see the new value.
			        if (VideoStreamingStateChanged != null) VideoStreamingStateChanged(this, new StreamingStateChangedEventArgs(mState));
				}
			}
		}

		/// <summary>
		/// Passes StartVideo and the parameters to AsyncHelper.BeginMethod along with the callback
		/// and caller state; the returned IAsyncResult is what EndStartVideo expects.
		/// </summary>
		public virtual IAsyncResult BeginStartVideo(IEnumerable<IVideoCaptureParameter> videoCaptureParameters, AsyncCallback callback, Object state)
		{
            return AsyncHelper.BeginMethod(StartVideo, videoCaptureParameters, callback, state);
		}

		public virtual void EndStartVideo(IAsyncResult asyncResult)
		{
            AsyncHelper.EndMethod(asyncResult);
		}

		public virtual IAsyncResult BeginStopVideo(AsyncCallback callback, Object state)
		{
            return AsyncHelper.BeginMethod(StopVideo, callback, state);
		}

		public virtual void EndStopVideo(IAsyncResult asyncResult)
		{
            AsyncHelper.EndMethod(asyncResult);
		}

		public virtual IAsyncResult BeginChangeVideo(IEnumerable<IVideoCaptureParameter> captureParameters, AsyncCallback callback, Object state)
		{
            return AsyncHelper.BeginMethod(ChangeVideo, captureParameters, callback, state);
		}

		public virtual void EndChangeVideo(IAsyncResult asyncResult)
		{
            AsyncHelper.EndMethod(asyncResult);
		}

		/// <summary>
		/// Subclasses implement these operations; the Begin methods dispatch to them, and callers
		/// can also invoke them directly and synchronously.
		/// </summary>
		public abstract void StartVideo(IEnumerable<IVideoCaptureParameter> captureParameters);

		public abstract void StopVideo();

		public abstract void ChangeVideo(IEnumerable<IVideoCaptureParameter> captureParameters);

		public abstract bool IsSupported(CaptureParameterType captureParameterType);

		public abstract ICaptureParameter CreateCaptureParameter(CaptureParameterType type);

		public abstract IEnumerable<CaptureParameterType> ListSupportedCaptureParameterTypes();

		/// <summary>
		/// Reports Video for every subclass, because the property is not virtual.
		/// </summary>
		public CameraFeatureType FeatureType
		{
			get
			{
				return CameraFeatureType.Video;
			}
		}

		/// <summary>
		/// Lets subclasses raise VideoUpdate; nothing is raised when there are no subscribers, and
		/// the arguments are passed through untouched.
		/// </summary>
		protected void OnVideoUpdate(VideoStreamingUpdateEventArgs eventArgs)
		{
			if (VideoUpdate != null) VideoUpdate(this, eventArgs);
		}
	}
}
