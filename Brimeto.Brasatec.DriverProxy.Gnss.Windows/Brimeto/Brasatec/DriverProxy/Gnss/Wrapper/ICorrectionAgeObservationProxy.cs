/*
 * Wraps a native GNSS observation that reports the age of corrections, stacked on
 * IGNSSObservationProxy. getAge reads a double from the native object and rethrows any exception
 * recorded by the native call before returning the value. Dispose deletes the native object only
 * when this wrapper owns it, then releases the base level's handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ICorrectionAgeObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  internal ICorrectionAgeObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICorrectionAgeObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ICorrectionAgeObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICorrectionAgeObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    // The lock serializes Dispose on this wrapper, so concurrent calls cannot both see an owned,
    // non-zero handle and delete twice.
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ICorrectionAgeObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ICorrectionAgeObservationProxy) {
      equal = (((ICorrectionAgeObservationProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  /// <summary>
  /// The value is passed through unchanged; no unit conversion or range check happens on this side.
  /// </summary>
  public virtual double getAge() {
    double ret = NativeBindings.ICorrectionAgeObservationProxy_getAge(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
