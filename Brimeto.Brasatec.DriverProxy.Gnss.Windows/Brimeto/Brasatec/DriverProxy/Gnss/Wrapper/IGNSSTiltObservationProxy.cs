/*
 * Wraps a native tilt observation so managed code can read its pitch, roll and yaw. Each getter
 * makes one native call and then turns any error the native side left pending into a thrown
 * exception. The object holds two views of one native pointer: this class keeps the raw pointer,
 * and the base class holds the upcast one. Dispose releases this layer before handing on to
 * base.Dispose, and equality and hashing follow the raw pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IGNSSTiltObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer returned by the upcast binding, while this layer keeps cPtr
  /// unchanged for its own native calls.
  /// </summary>
  internal IGNSSTiltObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IGNSSTiltObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(IGNSSTiltObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IGNSSTiltObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // The inherited ownership flag is cleared before the delete, so it no longer reports
        // ownership when base.Dispose runs. A repeat call from the finalizer then finds a zero
        // handle and skips the delete.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IGNSSTiltObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if ((!(obj == null)) && (obj is IGNSSTiltObservationProxy)) {
          // Two proxies are equal only when both are this type and wrap the same address. Dispose
          // resets the handle to zero, so any two disposed proxies of this type compare equal.
          equal = (((IGNSSTiltObservationProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
          }
      return equal;
  } // Equals

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  } // GetHashCode


  public virtual double getPitch() {
    double ret = NativeBindings.IGNSSTiltObservationProxy_getPitch(swigCPtr);
    // When native code has flagged an error, the value it returned is discarded and the pending
    // exception is thrown instead.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getRoll() {
    double ret = NativeBindings.IGNSSTiltObservationProxy_getRoll(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getYaw() {
    double ret = NativeBindings.IGNSSTiltObservationProxy_getYaw(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
