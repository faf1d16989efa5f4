using System;
using System.Threading;

using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
	/// <summary>
	/// This abstract base class provides all the infrastructure to implement the
	/// <see cref="IBrasatecIdleAngles" /> interface.
	/// </summary>
	public abstract class BrasatecIdleAnglesBase : IBrasatecIdleAngles
	{
		/// <summary>
		/// Backing delegate for the custom accessors below; it is read and replaced only through
		/// Interlocked.CompareExchange so that subscribers added from different threads are not
		/// lost.
		/// </summary>
		private event EventHandler<StreamingStateChangedEventArgs> streamingStateChanged;

		/// <summary>
		/// This event is raised when the streaming state changes.  In other words,
		/// when the driver starts or stops streaming. This event may be raised on
		/// a different thread then the thread used to interact with the driver.
		/// </summary>
		public event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged
		{
			add
			{
				bool added;

				EventHandler<StreamingStateChangedEventArgs> oldValue, newValue;
				// Lock-free add: build the combined delegate from a snapshot and publish it only
				// if no other thread changed the field in between, otherwise retry with the fresh
				// value.
				do
				{
					oldValue = streamingStateChanged;
					newValue = (EventHandler<StreamingStateChangedEventArgs>)Delegate.Combine(oldValue, value);
					// CompareExchange returns the value it found; equality with the snapshot means
					// this thread's combined delegate was stored.
					added =
						(Interlocked.CompareExchange(ref streamingStateChanged, newValue, oldValue) == oldValue);
				} while (!added);
			}
			remove
			{
				bool removed;

				EventHandler<StreamingStateChangedEventArgs> oldValue, newValue;
				// Same retry loop as the add accessor; removing a handler that was never added
				// leaves the list unchanged and still succeeds.
				do
				{
					oldValue = streamingStateChanged;
					newValue = (EventHandler<StreamingStateChangedEventArgs>)Delegate.Remove(oldValue, value);
					removed =
						(Interlocked.CompareExchange(ref streamingStateChanged, newValue, oldValue) == oldValue);
				} while (!removed);
			}
		}

		/// <summary>
		/// Raises the <see cref="StreamingStateChanged"/> event.
		/// </summary>
		/// <param name="sender">The object that raised the event.</param>
		/// <param name="e">The event arguments.</param>
		private void OnStreamingStateChanged(object sender, StreamingStateChangedEventArgs e)
		{
			// Copy to a local so a concurrent unsubscribe cannot null the field between the check
			// and the call.
			var handler = streamingStateChanged;

			if (handler != null)
			{
				handler(sender, e);
			}
		}

		/// <summary>
		/// Streaming is considered stopped until a derived class sets otherwise.
		/// </summary>
		private StreamingState currentStreamingState = StreamingState.Stopped;

		/// <summary>
		/// Gets the current <see cref="IBrasatecIdleAngles" /> angles streaming state.
		/// </summary>
		public StreamingState CurrentStreamingState
		{
			get
			{
				return currentStreamingState;
			}

			// Every assignment raises StreamingStateChanged, even when the new value equals the
			// old one, and the handlers run on the thread doing the assignment.
			protected set
			{
				currentStreamingState = value;
				OnStreamingStateChanged(this, new StreamingStateChangedEventArgs(value));
			}
		}

		/// <summary>
		/// This event is raised when new idle angles are available.
		/// </summary>
		public virtual event EventHandler<IdleAnglesEventArgs> IdleAnglesChanged;

		/// <summary>
		/// When overridden in a derived class, gets the brasatec interface type. This value
		/// is unique for every brasatec interface type.
		/// </summary>
		public InterfaceType InterfaceType
		{
			get { return InterfaceTypeTotalStation.IdleAngles; }
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous
		/// retrieve idle angles operation.
		/// </summary>
		/// <param name="callback">
		/// AsyncCallback to call when the retrieve idle angles operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginGetIdleAngles(AsyncCallback callback, Object state)
		{
			// The synchronous GetIdleAngles runs through AsyncHelper; EndGetIdleAngles must be
			// called with this result to obtain the angles.
			return AsyncHelper.BeginMethod(GetIdleAngles, callback, state);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous
		/// retrieve idle angles operation.
		/// </summary>
		/// <param name="callback">
		/// AsyncCallback to call when the retrieve idle angles operation is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginGetIdleAngles(AsyncCallback callback)
		{
			// Overload without state simply passes null as the user state.
			return BeginGetIdleAngles(callback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous get idle angles operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		/// <returns>
		/// The idle angles.
		/// </returns>
		public virtual SphericalAngles EndGetIdleAngles(IAsyncResult asyncResult)
		{
			// The type argument must match the SphericalAngles result produced by GetIdleAngles.
			return AsyncHelper.EndMethod<SphericalAngles>(asyncResult);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous
		/// start streaming idle angles operation.
		/// </summary>
		/// <param name="asyncCallback">
		/// AsyncCallback to call when the start streaming idle angles operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginStartStreamingIdleAngles(AsyncCallback asyncCallback, Object state)
		{
			// StartStreamingIdleAngles runs through AsyncHelper, so event handlers should be
			// attached before this is called.
			return AsyncHelper.BeginMethod(StartStreamingIdleAngles, asyncCallback, state);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous
		/// start streaming idle angles operation.
		/// </summary>
		/// <param name="asyncCallback">
		/// AsyncCallback to call when the start streaming idle angles operation is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginStartStreamingIdleAngles(AsyncCallback asyncCallback)
		{
			return BeginStartStreamingIdleAngles(asyncCallback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous start streaming idle angles operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		public virtual void EndStartStreamingIdleAngles(IAsyncResult asyncResult)
		{
			// Completes the start operation; how failures from StartStreamingIdleAngles surface
			// here is left to AsyncHelper.EndMethod.
			AsyncHelper.EndMethod(asyncResult);
		}


		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous
		/// stop streaming idle angles operation.
		/// </summary>
		/// <param name="asyncCallback">
		/// AsyncCallback to call when the stop streaming idle angles operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginStopStreamingIdleAngles(AsyncCallback asyncCallback, Object state)
		{
			// StopStreamingIdleAngles runs through AsyncHelper; pair with
			// EndStopStreamingIdleAngles.
			return AsyncHelper.BeginMethod(StopStreamingIdleAngles, asyncCallback, state);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous
		/// stop streaming idle angles operation
		/// </summary>
		/// <param name="asyncCallback">
		/// AsyncCallback to call when the stop streaming idle angles operation is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginStopStreamingIdleAngles(AsyncCallback asyncCallback)
		{
			return BeginStopStreamingIdleAngles(asyncCallback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous stop streaming idle angles operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		public virtual void EndStopStreamingIdleAngles(IAsyncResult asyncResult)
		{
			AsyncHelper.EndMethod(asyncResult);
		}
		/// <summary>
		/// When overridden in a derived class, retrieves the last captured idle angles.
		/// If streaming is stopped, this method will return the idle angles at the
		/// time the result was requested.
		/// </summary>
		/// <returns>
		/// The idle angles.
		/// </returns>
		public abstract SphericalAngles GetIdleAngles();

		/// <summary>
		/// When overridden in a derived class, raises the
		/// <see cref="IdleAnglesChanged"/> event.
		/// </summary>
		/// <param name="sender">
		/// The object that raised the event
		/// </param>
		/// <param name="e">
		/// The event arguments
		/// </param>
		protected virtual void OnIdleAnglesChanged(object sender, IdleAnglesEventArgs e)
		{
			// Local copy guards against the event being emptied between the null check and the
			// invocation.
			var handler = IdleAnglesChanged;

			if (handler != null)
			{
				handler(sender, e);
			}
		}

		/// <summary>
		/// When overridden in a derived class, this method causes an brasatec interface (driver) to
		/// start streaming idle angles. To subscribe to events,
		/// register your callback methods prior to calling StartStreamingIdleAngles().
		/// </summary>
		public abstract void StartStreamingIdleAngles();

		/// <summary>
		/// When overridden in a derived class, this method causes an brasatec interface (driver) to
		/// stop streaming idle angles.
		/// </summary>
		public abstract void StopStreamingIdleAngles();
	}
}
