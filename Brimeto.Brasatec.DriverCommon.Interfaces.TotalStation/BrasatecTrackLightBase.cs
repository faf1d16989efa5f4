using System;
using System.Collections.Generic;
using System.Linq;

using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
	/// <summary>
	/// This abstract base class provides all the infrastructure to implement the
	/// <see cref="IBrasatecTrackLight" /> interface.
	/// </summary>
	public abstract class BrasatecTrackLightBase : IBrasatecTrackLight
	{
		/// <summary>
		/// Provides the interface type.
		/// </summary>
		public InterfaceType InterfaceType
		{
			// Fixed identifier for this interface kind.
			get { return InterfaceTypeTotalStation.TrackLight; }
		}

		/// <summary>
		/// When overridden in a derived class, this method queries the instrument for the
		/// list of supported track light states.
		/// </summary>
		/// <returns>
		/// An IEnumerable of <see cref="TrackLightState"/> having set the supported track light states.
		/// </returns>
		public abstract IEnumerable<TrackLightState> ListSupportedTrackLightStates();

		/// <summary>
		/// When overridden in a derived class, this method scans the list of
		/// supported track light states to see if the passed in string
		/// matches a supported state.
		/// </summary>
		/// <param name="state">
		/// Expected text string of a track light state.
		/// </param>
		/// <returns>
		/// bool True if the state is supported, False otherwise.
		/// </returns>
		public virtual bool IsSupported(TrackLightState state)
		{
			// Each call queries the supported list again and compares with the default equality of
			// TrackLightState; derived classes may override this to use a cached list.
			return ListSupportedTrackLightStates().Contains(state);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous get
		/// track light state operation.
		/// </summary>
		/// <param name="callback">
		/// AsyncCallback to call when the get track light state operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginGetTrackLightState(AsyncCallback callback, Object state)
		{
			// GetTrackLightState runs through AsyncHelper; the state is read with
			// EndGetTrackLightState.
			return AsyncHelper.BeginMethod(GetTrackLightState, callback, state);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous get
		/// track light state operation.
		/// </summary>
		/// <param name="callback">
		/// AsyncCallback to call when the get track light state operation is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginGetTrackLightState(AsyncCallback callback)
		{
			// Convenience overload that passes a null user state.
			return BeginGetTrackLightState(callback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous get track light state operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		/// <returns>
		/// The track light state.
		/// </returns>
		public virtual TrackLightState EndGetTrackLightState(IAsyncResult asyncResult)
		{
			// The type argument must match the TrackLightState returned by GetTrackLightState.
			return AsyncHelper.EndMethod<TrackLightState>(asyncResult);
		}

		/// <summary>
		/// When overriden in a derived class, this method gets the track light state.
		/// </summary>
		/// <returns>
		/// The track light state.
		/// </returns>
		public abstract TrackLightState GetTrackLightState();

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous
		/// set track light state operation.
		/// </summary>
		/// <param name="trackLightState">
		/// The track light state to set.
		/// </param>
		/// <param name="callback">
		/// AsyncCallback to call when the set track light state operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginSetTrackLightState(TrackLightState trackLightState, AsyncCallback callback, Object state)
		{
			// The state is passed to SetTrackLightState without an IsSupported check.
			return AsyncHelper.BeginMethod<TrackLightState>(SetTrackLightState, trackLightState, callback, state);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous
		/// set track light state operation.
		/// </summary>
		/// <param name="trackLightState">
		/// The track light state to set.
		/// </param>
		/// <param name="callback">
		/// AsyncCallback to call when the set track light state operation is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginSetTrackLightState(TrackLightState trackLightState, AsyncCallback callback)
		{
			// Convenience overload that passes a null user state.
			return BeginSetTrackLightState(trackLightState, callback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous set track light state operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		public virtual void EndSetTrackLightState(IAsyncResult asyncResult)
		{
			// Completes the set operation started by BeginSetTrackLightState.
			AsyncHelper.EndMethod(asyncResult);
		}

		/// <summary>
		/// When overridden in a derived class, this method sets the track light state.
		/// </summary>
		/// <param name="state">
		/// The track light state to set.
		/// </param>
		public abstract void SetTrackLightState(TrackLightState state);
	}
}
