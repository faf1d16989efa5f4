using System;

using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
	/// <summary>
	/// This abstract base class provides all the infrastructure to implement the
	/// <see cref="IBrasatecLaserPlummet" /> interface.
	/// </summary>
	public abstract class BrasatecLaserPlummetBase : IBrasatecLaserPlummet
	{
		/// <summary>
		/// When overridden in a derived class, gets the brasatec interface type. This value
		/// is unique for every brasatec interface type.
		/// </summary>
		public InterfaceType InterfaceType
		{
			// Fixed identifier for this interface kind; derived classes cannot change it.
			get { return InterfaceTypeTotalStation.LaserPlummet; }
		}

		/// <summary>
		/// When overridden in a derived class, this method sets the brightness value.
		/// </summary>
		/// <param name="brightness">
		/// An integer brightness value on a scale from 0 to 10,
		/// with 0 as off and 10 as full brightness.
		/// </param>
		public abstract void SetBrightness(int brightness);

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous set
		/// laser plummet brightness operation.
		/// </summary>
		/// <param name="brightness">
		/// An integer brightness value on a scale from 0 to 10,
		/// with 0 as off and 10 as full brightness.
		/// </param>
		/// <param name="callback">
		/// AsyncCallback to call when the set laser plummet brightness operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginSetBrightness(int brightness, AsyncCallback callback, Object state)
		{
			// The brightness value is handed to SetBrightness unchanged; no range check against 0
			// to 10 happens here.
			return AsyncHelper.BeginMethod<int>(SetBrightness, brightness, callback, state);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous set
		/// laser plummet brightness operation.
		/// </summary>
		/// <param name="brightness">
		/// An integer brightness value on a scale from 0 to 10,
		/// with 0 as off and 10 as full brightness.
		/// </param>
		/// <param name="callback">
		/// AsyncCallback to call when the set laser plummet brightness operation is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginSetBrightness(int brightness, AsyncCallback callback)
		{
			// Convenience overload that passes a null user state.
			return BeginSetBrightness(brightness, callback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous set laser plummet brightness operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		public virtual void EndSetBrightness(IAsyncResult asyncResult)
		{
			// Completes the set operation started by BeginSetBrightness.
			AsyncHelper.EndMethod(asyncResult);
		}

		/// <summary>
		/// When overriden in a derived class, this method initiates an asynchronous get
		/// laser plummet brightness operation.
		/// </summary>
		/// <param name="callback">
		/// AsyncCallback to call when the set laser plummet brightness operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginGetBrightness(AsyncCallback callback, Object state)
		{
			// GetBrightness runs through AsyncHelper; the value is read back with
			// EndGetBrightness.
			return AsyncHelper.BeginMethod(GetBrightness, callback, state);
		}

		/// <summary>
		/// When overriden in a derived class, this method initiates an asynchronous get
		/// laser plummet brightness operation.
		/// </summary>
		/// <param name="callback">
		/// AsyncCallback to call when the set laser plummet brightness operation is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginGetBrightness(AsyncCallback callback)
		{
			// Convenience overload that passes a null user state.
			return BeginGetBrightness(callback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous get laser plummet brightness operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		/// <returns>
		/// An integer brightness value on a scale from 0 to 10,
		/// with 0 as off and 10 as full brightness.
		/// </returns>
		public virtual int EndGetBrightness(IAsyncResult asyncResult)
		{
			// The type argument must be int to match the result of GetBrightness.
			return AsyncHelper.EndMethod<int>(asyncResult);
		}

		/// <summary>
		/// When overridden in a derived class, retrieves the current brightness value.
		/// </summary>
		/// <returns>
		/// An integer brightness value on a scale from 0 to 10,
		/// with 0 as off and 10 as full brightness.
		/// </returns>
		public abstract int GetBrightness();
	}
}
