/*
 * Wraps a native RTX velocity observation, a subtype of IGNSSObservationProxy, and reads its X, Y
 * and Z components through the native bindings. Each getter calls native code and then rethrows
 * any exception that call left pending.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRTXVelocityObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// cMemoryOwn goes to the base class, which holds the shared ownership flag that Dispose below
  /// reads and clears.
  /// </summary>
  internal IRTXVelocityObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IRTXVelocityObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRTXVelocityObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRTXVelocityObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // A zero handle means this object is already disposed. A second call then skips the native
      // delete and only repeats the base disposal.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRTXVelocityObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    if (this == obj) return true;
    IRTXVelocityObservationProxy rhs = obj as IRTXVelocityObservationProxy;
    if (rhs == null) return false;
    if(this.swigCPtr.Handle.ToInt64() != rhs.swigCPtr.Handle.ToInt64()) return false;
    return true;
  }

  public override int GetHashCode() {
    // Casting the 64-bit address to int keeps only its low 32 bits in the default unchecked
    // context, so distinct pointers can share a hash.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual double getX() {
    double ret = NativeBindings.IRTXVelocityObservationProxy_getX(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getY() {
    double ret = NativeBindings.IRTXVelocityObservationProxy_getY(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getZ() {
    double ret = NativeBindings.IRTXVelocityObservationProxy_getZ(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
