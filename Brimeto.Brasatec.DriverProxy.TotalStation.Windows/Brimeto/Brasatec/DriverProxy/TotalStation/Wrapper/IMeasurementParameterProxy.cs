/*
 * Wraps a native measurement-parameter object in a managed handle and exposes its type and typed
 * views of it. Each instance holds the native address and a flag that says whether it must delete
 * that object. Dispose, called directly or by the finalizer, frees the object at most once. The
 * static getters pass a proxy's address to a native call and wrap the result in a new proxy that
 * does not own it, so disposing a view never deletes the native object. After each native call,
 * any error recorded by native code is rethrown as a managed exception.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IMeasurementParameterProxy : IDisposable {
  /// <summary>
  /// HandleRef ties the address to this wrapper, which keeps the wrapper reachable until a native
  /// call that takes it has returned. It becomes a zero handle after Dispose.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// When true, Dispose deletes the native object; proxies built by the static getters pass false.
  /// </summary>
  protected bool swigCMemOwn;

  internal IMeasurementParameterProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy maps to a zero handle, so the static getters pass a null pointer to native code
  /// instead of failing here.
  /// </summary>
  internal static HandleRef GetCPtr(IMeasurementParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IMeasurementParameterProxy() {
    Dispose();
  }

  /// <summary>
  /// The lock and the zero check make repeated calls do nothing. The ownership flag is cleared
  /// before the delete, so the native object is deleted at most once, and suppressing finalization
  /// stops the finalizer from repeating the call.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IMeasurementParameterProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality is by native address, so two wrappers of one native object are equal, and disposed
  /// wrappers, whose handles are zero, all equal one another.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IMeasurementParameterProxy)
      equal = (((IMeasurementParameterProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // The cast keeps only the low 32 bits of the address, so 0x1_0000_0010 hashes to 0x10. Equal
    // wrappers share an address, so their hashes agree.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual MeasurementParameterTypeProxy getMeasurementParameterType() {
    int ret = NativeBindings.CSharp_IMeasurementParameterProxy_getMeasurementParameterType(swigCPtr);
    // Native code records its failure instead of throwing across the boundary, and this check
    // rethrows it once the call has returned.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (MeasurementParameterTypeProxy)ret;
  }

  public static IMeasurementParameterDistancePrecisionProxy getMeasurementParameterDistancePrecision(IMeasurementParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IMeasurementParameterProxy_getMeasurementParameterDistancePrecision(IMeasurementParameterProxy.GetCPtr(iObj));
    // A zero pointer becomes null; otherwise the view is created with ownership false, so its
    // Dispose only drops its handle. The getters below follow the same pattern.
    IMeasurementParameterDistancePrecisionProxy ret = (cPtr == IntPtr.Zero) ? null : new IMeasurementParameterDistancePrecisionProxy(cPtr, false);
    // The check comes after wrapping, so a view that was just built is discarded when a pending
    // error is thrown.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IMeasurementParameterModeProxy getMeasurementParameterMode(IMeasurementParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IMeasurementParameterProxy_getMeasurementParameterMode(IMeasurementParameterProxy.GetCPtr(iObj));
    IMeasurementParameterModeProxy ret = (cPtr == IntPtr.Zero) ? null : new IMeasurementParameterModeProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IMeasurementParameterPointListProxy getMeasurementParameterPointList(IMeasurementParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IMeasurementParameterProxy_getMeasurementParameterPointList(IMeasurementParameterProxy.GetCPtr(iObj));
    IMeasurementParameterPointListProxy ret = (cPtr == IntPtr.Zero) ? null : new IMeasurementParameterPointListProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IMeasurementParameterEdmTimeoutProxy getMeasurementParameterEdmTimeout(IMeasurementParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IMeasurementParameterProxy_getMeasurementParameterEdmTimeout(IMeasurementParameterProxy.GetCPtr(iObj));
    IMeasurementParameterEdmTimeoutProxy ret = (cPtr == IntPtr.Zero) ? null : new IMeasurementParameterEdmTimeoutProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IMeasurementParameterAngleProxy getMeasurementParameterAngle(IMeasurementParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IMeasurementParameterProxy_getMeasurementParameterAngle(IMeasurementParameterProxy.GetCPtr(iObj));
    IMeasurementParameterAngleProxy ret = (cPtr == IntPtr.Zero) ? null : new IMeasurementParameterAngleProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IMeasurementParameterDistanceProxy getMeasurementParameterDistance(IMeasurementParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IMeasurementParameterProxy_getMeasurementParameterDistance(IMeasurementParameterProxy.GetCPtr(iObj));
    IMeasurementParameterDistanceProxy ret = (cPtr == IntPtr.Zero) ? null : new IMeasurementParameterDistanceProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
