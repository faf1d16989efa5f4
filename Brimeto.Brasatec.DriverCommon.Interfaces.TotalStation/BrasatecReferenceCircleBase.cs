using System;

using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
	/// <summary>
	/// This abstract base class provides all the infrastructure to implement the
	/// <see cref="IBrasatecReferenceCircle" /> interface.
	/// </summary>
	public abstract class BrasatecReferenceCircleBase : IBrasatecReferenceCircle
	{
		/// <summary>
		/// Provides the interface type.
		/// </summary>
		public InterfaceType InterfaceType
		{
			// Fixed identifier for this interface kind.
			get { return InterfaceTypeTotalStation.ReferenceCircle; }
		}

		/// <summary>
		/// When overridden in a derived class, this method sets the horizontal angle for
		/// the reference circle.
		/// </summary>
		/// <param name="horizontalAngle">
		/// The horizontal angle to set, in radians, between 0 and PI * 2.
		/// </param>
		public abstract void SetHorizontalAngle(double horizontalAngle);

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous reference
		/// set horizontal angle operation.
		/// </summary>
		/// <param name="horizontalAngle">
		/// The horizontal angle to set, in radians, between 0 and PI * 2.
		/// </param>
		/// <param name="callback">
		/// AsyncCallback to call when the reference set horizontal angle operation
		/// is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginSetHorizontalAngle(double horizontalAngle, AsyncCallback callback, Object state)
		{
			// The angle is passed on unchanged; this layer does not wrap or reject values outside
			// 0 to 2 PI.
			return AsyncHelper.BeginMethod<double>(SetHorizontalAngle, horizontalAngle, callback, state);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous reference
		/// set horizontal angle operation.
		/// </summary>
		/// <param name="horizontalAngle">
		/// The horizontal angle to set, in radians, between 0 and PI * 2.
		/// </param>
		/// <param name="callback">
		/// AsyncCallback to call when the reference set horizontal angle operation
		/// is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginSetHorizontalAngle(double horizontalAngle, AsyncCallback callback)
		{
			// Convenience overload that passes a null user state.
			return BeginSetHorizontalAngle(horizontalAngle, callback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous set horizontal angle operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		public virtual void EndSetHorizontalAngle(IAsyncResult asyncResult)
		{
			// Completes the set operation started by BeginSetHorizontalAngle.
			AsyncHelper.EndMethod(asyncResult);
		}
	}
}
