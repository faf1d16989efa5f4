/*
 * Wraps a native satellite-mask parameter that holds a minimum elevation. It gives access to the
 * current value, its allowed minimum and maximum, and a setter. It derives from
 * ISatelliteMaskParameterProxy and keeps the native pointer in a HandleRef. Dispose deletes the
 * native object only when this wrapper owns it, and each call rethrows any pending native
 * exception.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ISatelliteMaskParameterMinElevationProxy : ISatelliteMaskParameterProxy {
  private HandleRef swigCPtr;

  internal ISatelliteMaskParameterMinElevationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ISatelliteMaskParameterMinElevationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper maps to a zero handle, which native calls receive as a null pointer.
  /// </summary>
  internal static HandleRef GetCPtr(ISatelliteMaskParameterMinElevationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ISatelliteMaskParameterMinElevationProxy() {
    Dispose();
  }

  /// <summary>
  /// The lock covers both the pointer check and the reset, so two calls racing on this object
  /// delete the native object at most once.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ISatelliteMaskParameterMinElevationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    if (this == obj) return true;
    ISatelliteMaskParameterMinElevationProxy rhs = obj as ISatelliteMaskParameterMinElevationProxy;
    if (rhs == null) return false;
    if(this.swigCPtr.Handle.ToInt64() != rhs.swigCPtr.Handle.ToInt64()) return false;
    return true;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual double getMinElevationMinimum() {
    double ret = NativeBindings.ISatelliteMaskParameterMinElevationProxy_getMinElevationMinimum(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getMinElevationMaximum() {
    double ret = NativeBindings.ISatelliteMaskParameterMinElevationProxy_getMinElevationMaximum(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getMinElevation() {
    double ret = NativeBindings.ISatelliteMaskParameterMinElevationProxy_getMinElevation(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setMinElevation(double minElevation) {
    // No check against getMinElevationMinimum or getMinElevationMaximum is made here. The value
    // goes to native code as given, and any exception it leaves pending is thrown on the next
    // line.
    NativeBindings.ISatelliteMaskParameterMinElevationProxy_setMinElevation(swigCPtr, minElevation);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
