using System;

using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
	/// <summary>
	/// This abstract base class provides all the infrastructure to implement the
	/// <see cref="IBrasatecReticle" /> interface.
	/// </summary>
	public abstract class BrasatecReticleBase : IBrasatecReticle
	{
		/// <summary>
		/// Provides the interface type.
		/// </summary>
		public InterfaceType InterfaceType
		{
			// Fixed identifier for this interface kind.
			get { return InterfaceTypeTotalStation.Reticle; }
		}

		/// <summary>
		/// When overridden in a derived class, this method sets the reticle brightness level.
		/// </summary>
		/// <param name="level">
		/// Reticle brightness level, integer value between 0 and 15
		/// with 0 as off and 15 as brightest.
		/// </param>
		public abstract void SetReticleBrightness(int level);

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous set
		/// reticle brightness operation.
		/// </summary>
		/// <param name="level">
		/// Reticle brightness level, integer value between 0 and 15
		/// with 0 as off and 15 as brightest.
		/// </param>
		/// <param name="callback">
		/// AsyncCallback to call when the set reticle brightness operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginSetReticleBrightness(int level, AsyncCallback callback, Object state)
		{
			// The level is handed to SetReticleBrightness unchanged; no check against 0 to 15
			// happens here.
			return AsyncHelper.BeginMethod<int>(SetReticleBrightness, level, callback, state);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous set
		/// reticle brightness operation.
		/// </summary>
		/// <param name="level">
		/// Reticle brightness level, integer value between 0 and 15
		/// with 0 as off and 15 as brightest.
		/// </param>
		/// <param name="callback">
		/// AsyncCallback to call when the set reticle brightness operation is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginSetReticleBrightness(int level, AsyncCallback callback)
		{
			// Convenience overload that passes a null user state.
			return BeginSetReticleBrightness(level, callback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous set reticle brightness operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		public virtual void EndSetReticleBrightness(IAsyncResult asyncResult)
		{
			// Completes the set operation started by BeginSetReticleBrightness.
			AsyncHelper.EndMethod(asyncResult);
		}

		/// <summary>
		/// When overriden in a derived class, this method initiates an asynchronous get
		/// reticle brightness operation.
		/// </summary>
		/// <param name="callback">
		/// AsyncCallback to call when the get reticle brightness operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginGetReticleBrightness(AsyncCallback callback, Object state)
		{
			// GetReticleBrightness runs through AsyncHelper; the level is read with
			// EndGetReticleBrightness.
			return AsyncHelper.BeginMethod(GetReticleBrightness, callback, state);
		}

		/// <summary>
		/// When overriden in a derived class, this method initiates an asynchronous get
		/// reticle brightness operation.
		/// </summary>
		/// <param name="callback">
		/// AsyncCallback to call when the get reticle brightness operation is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginGetReticleBrightness(AsyncCallback callback)
		{
			// Convenience overload that passes a null user state.
			return BeginGetReticleBrightness(callback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous get reticle brightness operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		/// <returns>
		/// Current reticle brightness level, with valid values between 0 and 15.
		/// </returns>
		public virtual int EndGetReticleBrightness(IAsyncResult asyncResult)
		{
			// The type argument must be int to match the result of GetReticleBrightness.
			return AsyncHelper.EndMethod<int>(asyncResult);
		}

		/// <summary>
		/// When overridden in a derived class, this method gets the current reticle
		/// brightness level.
		/// </summary>
		/// <returns>
		/// The current reticle brightness level, an integer value between 0 and 15
		/// with 0 as off and 15 as brightest.
		/// </returns>
		public abstract int GetReticleBrightness();
	}
}
