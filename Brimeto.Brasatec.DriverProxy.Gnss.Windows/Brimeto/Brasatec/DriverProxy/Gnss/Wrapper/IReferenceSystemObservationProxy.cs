/*
 * Managed wrapper for a native observation that carries a reference system. The constructor gives
 * the base observation proxy the upcast pointer and keeps the original pointer for its own native
 * calls. Dispose deletes the native object only when owned, clears the pointer and then disposes
 * the base. getReferenceSystem wraps each pointer it receives in a new proxy.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Web;
using System.Windows;


using Brimeto.Brasatec.DriverProxy.Common.Windows;
using App.Gnss;
using System;
using System.Runtime.InteropServices;

public class IReferenceSystemObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  internal IReferenceSystemObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IReferenceSystemObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IReferenceSystemObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IReferenceSystemObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_IReferenceSystemObservationProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    // Two distinct managed wrappers are equal when they hold the same native address.
    return (obj is IReferenceSystemObservationProxy) && ((IReferenceSystemObservationProxy)obj).swigCPtr.Handle == swigCPtr.Handle;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual IReferenceSystemProxy getReferenceSystem() {
    global::System.IntPtr cPtr = NativeBindings.IReferenceSystemObservationProxy_getReferenceSystem(swigCPtr);
    // A zero pointer yields null. Otherwise the proxy is created non-owning, so disposing or
    // finalizing it never deletes the native reference system. It is built before the error check,
    // so a pending error still throws and the proxy is discarded.
    IReferenceSystemProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new IReferenceSystemProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
