using System;
using System.Threading;

using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
	/// <summary>
	/// This abstract base class provides all the infrastructure to implement the
	/// <see cref="IBrasatecIdleAngles" /> interface in a synchronous manner by synchronizing
	/// calls to it's methods.
	/// </summary>
	public abstract class SynchronizedBrasatecIdleAnglesBase : BrasatecIdleAnglesBase
	{
		/// <summary>
		/// Signalled once a start attempt has finished, so that a stop waits for any start in
		/// progress before tearing streaming down.
		/// </summary>
		private ManualResetEvent stopEvent;

		/// <summary>
		/// When overriden in a derived class, starts or restarts the asynchronous operation to
		/// begin getting idle angles.
		/// </summary>
		/// <param name="callback">
		/// AsyncCallback to call when the get idle angles operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public sealed override IAsyncResult BeginGetIdleAngles(AsyncCallback callback, Object state)
		{
			// Sealed so derived classes cannot alter the async plumbing and keep the start and
			// stop ordering intact.
			return base.BeginGetIdleAngles(callback, state);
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
		public sealed override IAsyncResult BeginStopStreamingIdleAngles(AsyncCallback asyncCallback, Object state)
		{
			// Sealed; the ordering with start is enforced inside StopStreamingIdleAngles.
			return base.BeginStopStreamingIdleAngles(asyncCallback, state);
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
		public sealed override SphericalAngles EndGetIdleAngles(IAsyncResult asyncResult)
		{
			return base.EndGetIdleAngles(asyncResult);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous start streaming idle angles operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		public sealed override void EndStartStreamingIdleAngles(IAsyncResult asyncResult)
		{
			base.EndStartStreamingIdleAngles(asyncResult);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous stop streaming idle angles operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		public sealed override void EndStopStreamingIdleAngles(IAsyncResult asyncResult)
		{
			base.EndStopStreamingIdleAngles(asyncResult);
		}

		/// <summary>
		/// When overridden in a derived class, this method starts streaming idle angles
		/// asynchronously.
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
		public sealed override IAsyncResult BeginStartStreamingIdleAngles(AsyncCallback asyncCallback, Object state)
		{
			// A new start discards any earlier event so a later stop waits on this start, not on
			// an old signal.
			if (stopEvent != null)
			{
				stopEvent.Close();
			}
			// Created unsignalled before the work is queued, so a stop issued right after this
			// call blocks until the start completes.
			stopEvent = new ManualResetEvent(false);

			return
				base.BeginStartStreamingIdleAngles(asyncCallback, state);
		}

		/// <summary>
		/// When overridden in a derived class, retrieves the last captured idle angles.
		/// If streaming is stopped, this method will return the idle angles at the
		/// time the result was requested.
		/// </summary>
		/// <returns>
		/// The idle angles.
		/// </returns>
		public sealed override SphericalAngles GetIdleAngles()
		{
			// Sealed so every read goes through the derived class's synchronized implementation.
			return GetIdleAnglesSynchronized();
		}

		/// <summary>
		/// When overridden in a derived class, starts streaming idle angles data.
		/// To subscribe to events, register your callback methods prior to calling
		/// StartStreamingIdleAngles().
		/// </summary>
		public sealed override void StartStreamingIdleAngles()
		{
			// Needed when the synchronous start is called directly rather than through
			// BeginStartStreamingIdleAngles.
			if (stopEvent == null)
			{
				stopEvent = new ManualResetEvent(false);
			}

			// The event is set in finally so a failed start still releases a waiting stop.
			try
			{
				StartStreamingIdleAnglesSynchronized();
			}
			finally
			{
				// Always signal that streaming has started, because it may be called many times.  If it's
				// not signaled, the StopStreamingIdleAngles() call will block forever.
				stopEvent.Set();
			}
		}

		/// <summary>
		/// When overridden in a derived class, stops streaming idle angles data.
		/// </summary>
		public sealed override void StopStreamingIdleAngles()
		{
			// With no event there is no pending start to wait for, so the stop proceeds at once.
			if (stopEvent != null)
			{
				// The next call will return when streaming has started.
				stopEvent.WaitOne();
				// The event is released and cleared so a later start creates a fresh one.
				stopEvent.Close();
				stopEvent = null;
			}

			// Runs in every case, also when no start was recorded.
			StopStreamingIdleAnglesSynchronized();
		}

		/// <summary>
		/// When overridden in a derived class, retrieves the last captured idle angles.
		/// If streaming is stopped, this method will return the idle angles at the
		/// time the result was requested.
		/// </summary>
		/// <returns>
		/// The idle angles.
		/// </returns>
		protected abstract SphericalAngles GetIdleAnglesSynchronized();

		/// <summary>
		/// When overridden in a derived class, raises the
		/// <see cref="BrasatecIdleAnglesBase.IdleAnglesChanged"/> event.
		/// </summary>
		/// <param name="sender">
		/// The object that raised the event
		/// </param>
		/// <param name="e">
		/// The event arguments
		/// </param>
		protected sealed override void OnIdleAnglesChanged(object sender, IdleAnglesEventArgs e)
		{
			// Sealed so event raising stays as the base class defines it.
			base.OnIdleAnglesChanged(sender, e);
		}

		/// <summary>
		/// When overridden in a derived class, starts streaming idle angles data.
		/// To subscribe to events, register your callback methods prior to calling
		/// StartStreamingIdleAngles().
		/// </summary>
		protected abstract void StartStreamingIdleAnglesSynchronized();

		/// <summary>
		/// When overridden in a derived class, stops streaming idle angles data.
		/// </summary>
		protected abstract void StopStreamingIdleAnglesSynchronized();
	}
}
