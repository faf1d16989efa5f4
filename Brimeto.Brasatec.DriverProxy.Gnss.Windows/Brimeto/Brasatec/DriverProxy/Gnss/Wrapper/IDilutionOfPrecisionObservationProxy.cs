/*
 * Wraps a native dilution-of-precision observation so managed code can read its horizontal,
 * vertical and position values through calls into NativeBindings. The wrapper keeps its own native
 * pointer, and the base class receives the same object upcast to its base type. Dispose releases
 * the native object only when this wrapper owns it. Each getter checks for an exception the native
 * call left pending and rethrows it in managed code.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IDilutionOfPrecisionObservationProxy : IGNSSObservationProxy {
  /// <summary>
  /// Native pointer typed for this class's own native calls; the base holds the upcast pointer
  /// separately, and the two values may differ.
  /// </summary>
  private HandleRef swigCPtr;

  internal IDilutionOfPrecisionObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IDilutionOfPrecisionObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IDilutionOfPrecisionObservationProxy obj) {
    return (obj != null) ? obj.swigCPtr : new HandleRef(null, IntPtr.Zero);
  }

  ~IDilutionOfPrecisionObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // Disposing twice does no harm, because after the first call the handle is zero and the
      // deletion branch is skipped.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The ownership flag is inherited and shared with the base, so clearing it before
          // deleting makes later passes treat the object as no longer owned.
          swigCMemOwn = false;
          NativeBindings.delete_IDilutionOfPrecisionObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IDilutionOfPrecisionObservationProxy) {
      equal = (((IDilutionOfPrecisionObservationProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // Truncates the 64-bit address to int, so addresses 0x100000010 and 0x10 both hash to 16;
    // wrappers that compare equal still hash equally.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getHDOP() {
    double ret = NativeBindings.IDilutionOfPrecisionObservationProxy_getHDOP(swigCPtr);
    // A native error recorded during the call is thrown here, so the caller never receives a value
    // from a failed call.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVDOP() {
    double ret = NativeBindings.IDilutionOfPrecisionObservationProxy_getVDOP(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getPDOP() {
    double ret = NativeBindings.IDilutionOfPrecisionObservationProxy_getPDOP(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
