/*
 * Wraps a native position-sigma observation that is also an IGNSSObservationProxy, and reads its
 * accuracy figures through native calls. The constructor hands the base an upcast pointer and
 * keeps the original pointer for this class's own calls. Dispose deletes through this type's
 * native deleter when owned, clears its own pointer, and then calls the base Dispose inside the
 * same lock. Each getter calls native code and rethrows any pending native exception before
 * returning the value.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IPositionSigmaObservationProxy : IGNSSObservationProxy {
  /// <summary>
  /// Pointer to the object as this derived type; the base class holds its own converted pointer.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// The pointer is converted to the base-class view before the base stores it; this class keeps
  /// the unconverted one.
  /// </summary>
  internal IPositionSigmaObservationProxy(global::System.IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IPositionSigmaObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IPositionSigmaObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPositionSigmaObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        // Uses the ownership flag inherited from the base; clearing it before deleting keeps a
        // repeated Dispose from deleting again.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IPositionSigmaObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
      // Runs after this class's pointer is cleared, so the base handles its own pointer last.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    // Compares only this class's pointer, not the base's converted one.
    return (obj != null && obj is IPositionSigmaObservationProxy) ? (((IPositionSigmaObservationProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64()) : false;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Each value is fetched from native code on every call; nothing is cached here.
  /// </summary>
  public virtual double getSigmaNorth() {
    double ret = NativeBindings.IPositionSigmaObservationProxy_getSigmaNorth(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSigmaEast() {
    double ret = NativeBindings.IPositionSigmaObservationProxy_getSigmaEast(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSigmaHeight() {
    double ret = NativeBindings.IPositionSigmaObservationProxy_getSigmaHeight(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getCovarianceNE() {
    double ret = NativeBindings.IPositionSigmaObservationProxy_getCovarianceNE(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The error-ellipse values are read the same way as the sigma values above.
  /// </summary>
  public virtual double getSemiMajorAxis() {
    double ret = NativeBindings.IPositionSigmaObservationProxy_getSemiMajorAxis(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSemiMinorAxis() {
    double ret = NativeBindings.IPositionSigmaObservationProxy_getSemiMinorAxis(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getOrientation() {
    double ret = NativeBindings.IPositionSigmaObservationProxy_getOrientation(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
