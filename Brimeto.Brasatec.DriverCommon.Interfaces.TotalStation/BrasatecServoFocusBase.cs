using System;

using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
	/// <summary>
	/// This abstract base class provides all the infrastructure to implement the
	/// <see cref="IBrasatecServoFocus" /> interface.
	/// </summary>
	public abstract class BrasatecServoFocusBase : IBrasatecServoFocus
	{
		/// <summary>
		/// Provides the interface type.
		/// </summary>
		public InterfaceType InterfaceType
		{
			// Fixed identifier for this interface kind.
			get { return InterfaceTypeTotalStation.ServoFocus; }
		}

		/// <summary>
		/// When overridden in a derived class, this method sets the Servo Focus
		/// distance and moves to the set distance.
		/// </summary>
		/// <param name="slopeDistance">
		/// Servo Focus distance to set, in meters.
		/// </param>
		public abstract void SetFocusDistance(double slopeDistance);

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous servo
		/// focus set focus distance operation.
		/// </summary>
		/// <param name="slopeDistance">
		/// Servo Focus distance to set, in meters.
		/// </param>
		/// <param name="asyncCallback">
		/// AsyncCallback to call when the servo focus set focus distance operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginSetFocusDistance(double slopeDistance, AsyncCallback asyncCallback, Object state)
		{
			// The distance in meters is passed on unchanged to SetFocusDistance.
			return AsyncHelper.BeginMethod<double>(SetFocusDistance, slopeDistance, asyncCallback, state);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous servo
		/// focus set focus distance operation.
		/// </summary>
		/// <param name="slopeDistance">
		/// Servo Focus distance to set, in meters.
		/// </param>
		/// <param name="callback">
		/// AsyncCallback to call when the servo focus set focus distance operation is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginSetFocusDistance(double slopeDistance, AsyncCallback callback)
		{
			// Convenience overload that passes a null user state.
			return BeginSetFocusDistance(slopeDistance, callback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous set focus distance operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		public virtual void EndSetFocusDistance(IAsyncResult asyncResult)
		{
			// Completes the set operation started by BeginSetFocusDistance.
			AsyncHelper.EndMethod(asyncResult);
		}
	}
}
