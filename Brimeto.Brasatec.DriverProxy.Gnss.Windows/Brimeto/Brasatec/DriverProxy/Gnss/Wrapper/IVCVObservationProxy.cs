/*
 * Reads six VCV terms (xx, xy, xz, yy, yz, zz) and a unit variance from a native observation
 * object. The constructor passes an upcast pointer to the IGNSSObservationProxy base and keeps the
 * direct pointer here, so the base layer and this class each hold a handle into the same native
 * object. Each getter calls into NativeBindings, then turns any error the native side left pending
 * into a managed exception. Dispose, run explicitly or from the finalizer, deletes the native
 * object at most once and then disposes the base.
 */
using System;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IVCVObservationProxy : IGNSSObservationProxy {
  /// <summary>
  /// Direct pointer used for this class's own native calls. Wrapping it in a HandleRef keeps this
  /// wrapper reachable for as long as a native call that receives it is running.
  /// </summary>
  private System.Runtime.InteropServices.HandleRef swigCPtr;

  /// <summary>
  /// cMemoryOwn goes to the base constructor. Dispose later reads swigCMemOwn to decide whether to
  /// delete the native object.
  /// </summary>
  internal IVCVObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IVCVObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IVCVObservationProxy obj) {
    // A null wrapper maps to a zero handle, so callers passing null get no managed exception here.
    return (obj == null) ? new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IVCVObservationProxy() {
    Dispose();
  }

  /// <summary>
  /// The owned flag is cleared before the delete and the handle is zeroed after it. A second call,
  /// such as the finalizer after an explicit Dispose, therefore skips the delete.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IVCVObservationProxy(swigCPtr);
        }
        swigCPtr = new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      // base.Dispose runs inside the same lock, after this layer's handle is already zero.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is IVCVObservationProxy) {
      // Equality means the same native address, not equal values. Two disposed wrappers both hold
      // zero and so compare equal.
      equal = (((IVCVObservationProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // In a 64-bit process the cast keeps only the low 32 bits of the address. Distinct objects can
    // then share a hash code, and Equals still tells them apart.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual double getVCVxx() {
    double ret = NativeBindings.IVCVObservationProxy_getVCVxx(swigCPtr);
    // Native errors are recorded rather than thrown across the boundary. This check rethrows one
    // after the call and discards ret.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVCVxy() {
    double ret = NativeBindings.IVCVObservationProxy_getVCVxy(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVCVxz() {
    double ret = NativeBindings.IVCVObservationProxy_getVCVxz(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVCVyy() {
    double ret = NativeBindings.IVCVObservationProxy_getVCVyy(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVCVyz() {
    double ret = NativeBindings.IVCVObservationProxy_getVCVyz(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVCVzz() {
    double ret = NativeBindings.IVCVObservationProxy_getVCVzz(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getUnitVariance() {
    double ret = NativeBindings.IVCVObservationProxy_getUnitVariance(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
