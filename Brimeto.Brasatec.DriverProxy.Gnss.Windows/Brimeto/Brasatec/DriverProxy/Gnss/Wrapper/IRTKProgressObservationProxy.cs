/*
 * Wraps a native progress observation in a proxy derived from IGNSSObservationProxy and reads its
 * progress status as an enum. When the proxy owns the object, Dispose deletes it through
 * delete_IRTKProgressObservation. It clears the inherited ownership flag first so the base does
 * not delete the object again, and then lets the base clear its own handle.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRTKProgressObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  internal IRTKProgressObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IRTKProgressObservation_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(IRTKProgressObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRTKProgressObservationProxy() {
    Dispose();
  }

  /// <summary>
  /// The lock and the zeroed handle make a second Dispose call skip the native delete.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRTKProgressObservation(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }
  public override bool Equals(object obj) {
    bool ret = false;
    IRTKProgressObservationProxy rhs = obj as IRTKProgressObservationProxy;
    if(rhs == null)
      ret = false;
    else
      ret = (swigCPtr.Handle).ToInt64() == (rhs.swigCPtr.Handle).ToInt64();
    return ret;
  }

  public override int GetHashCode() {
    return ((int)(swigCPtr.Handle).ToInt64());
  }

  public virtual RTKProgressStatusProxy getRTKProgressStatus() {
    int ret = NativeBindings.IRTKProgressObservation_getRTKProgressStatus(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The native int is cast without a range check, so a value with no named
    // RTKProgressStatusProxy member still comes back as that enum type.
    return (RTKProgressStatusProxy)ret;
  }
}

}
