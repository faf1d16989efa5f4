/*
 * Wraps a native precision observation that is also an IGNSSObservationProxy and exposes its
 * vertical and horizontal precision. The constructor passes an upcast pointer to the base and
 * keeps the original for its own calls. Dispose deletes through this type's deleter only when the
 * inherited ownership flag is set, then calls the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IPrecisionObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the converted base-class pointer; this class keeps the original for its own
  /// getters.
  /// </summary>
  internal IPrecisionObservationProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IPrecisionObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IPrecisionObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPrecisionObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IPrecisionObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
      // Called while this class's pointer is already zero and still inside the lock.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    return (obj != null && obj is IPrecisionObservationProxy) ? (((IPrecisionObservationProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64()) : false;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getVerticalPrecision() {
    // A pending native exception is rethrown instead of returning a possibly meaningless value.
    double ret = NativeBindings.IPrecisionObservationProxy_getVerticalPrecision(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getHorizontalPrecision() {
    double ret = NativeBindings.IPrecisionObservationProxy_getHorizontalPrecision(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
