/*
 * Wraps a native status observation in a proxy derived from IGNSSObservationProxy and reads its
 * error status as an enum. It follows the same lifetime and identity pattern as the other proxies:
 * the inherited ownership flag is cleared before delete_IRTKStatusObservation, and the base then
 * clears its own handle.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRTKStatusObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer after IRTKStatusObservation_SWIGUpcast, while this class keeps
  /// cPtr unconverted for its own calls.
  /// </summary>
  internal IRTKStatusObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IRTKStatusObservation_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(IRTKStatusObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRTKStatusObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRTKStatusObservation(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }
  public override bool Equals(object obj) {
    bool ret = false;
    IRTKStatusObservationProxy rhs = obj as IRTKStatusObservationProxy;
    if(rhs == null)
      ret = false;
    else
      ret = (swigCPtr.Handle).ToInt64() == (rhs.swigCPtr.Handle).ToInt64();
    return ret;
  }

  /// <summary>
  /// In a 64-bit process the cast keeps only the low 32 bits of the address, so distinct objects
  /// can share a hash code while Equals still tells them apart.
  /// </summary>
  public override int GetHashCode() {
    return ((int)(swigCPtr.Handle).ToInt64());
  }

  public virtual RTKErrorStatusProxy getRTKErrorStatus() {
    int ret = NativeBindings.IRTKStatusObservation_getRTKErrorStatus(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // No range check is made, so any native int comes back as an RTKErrorStatusProxy value, named
    // or not.
    return (RTKErrorStatusProxy)ret;
  }

}

}
