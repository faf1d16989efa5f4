using System;

using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
	/// <summary>
	/// This abstract base class provides all the infrastructure to implement the
	/// <see cref="IBrasatecTargetIdScanning" /> interface.
	/// </summary>
	public abstract class BrasatecTargetIdScanningBase : IBrasatecTargetIdScanning
	{
		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous scan
		/// target operation.
		/// </summary>
		/// <param name="callback">
		/// AsyncCallback to call when the scan target operation is complete.
		/// </param>
		/// <param name="state">
		/// User-provided object that distinguishes this particular asynchronous read request
		/// from other requests.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginScanTargetId(AsyncCallback callback, Object state)
		{
			// ScanTargetId runs through AsyncHelper; the scanned id is read with EndScanTargetId.
			return AsyncHelper.BeginMethod(ScanTargetId, callback, state);
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates an asynchronous scan
		/// target operation.
		/// </summary>
		/// <param name="callback">
		/// AsyncCallback to call when the scan target operation is complete.
		/// </param>
		/// <returns>
		/// An IAsyncResult.
		/// </returns>
		public virtual IAsyncResult BeginScanTargetId(AsyncCallback callback)
		{
			// Convenience overload that passes a null user state.
			return BeginScanTargetId(callback, null);
		}

		/// <summary>
		/// When overridden in a derived class, this method waits for the pending
		/// asynchronous scan target operation to complete.
		/// </summary>
		/// <param name="asyncResult">
		/// An IAsyncResult that stores state information and any user defined data
		/// for this asynchronous operation.
		/// </param>
		/// <returns>
		/// The target id that was scanned, typically between 1 and 9999, or -1 if no target id was captured.
		/// </returns>
		public virtual int EndScanTargetId(IAsyncResult asyncResult)
		{
			// A result of -1 means no id was captured and must be checked by callers rather than
			// treated as an id.
			return AsyncHelper.EndMethod<Int32>(asyncResult);
		}

		/// <summary>
		/// Provides the interface type.
		/// </summary>
		public InterfaceType InterfaceType
		{
			// Fixed identifier for this interface kind.
			get { return InterfaceTypeTotalStation.TargetIdScanning; }
		}

		/// <summary>
		/// When overridden in a derived class, this method initiates a target id scan.
		/// </summary>
		/// <returns>
		/// The target id that was scanned, typically between 1 and 9999, or -1 if no target id was captured.
		/// </returns>
		public abstract int ScanTargetId();
	}
}
