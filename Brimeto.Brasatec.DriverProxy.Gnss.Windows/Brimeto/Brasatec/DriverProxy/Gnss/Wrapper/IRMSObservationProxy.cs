/*
 * Wraps a native RMS observation in a managed object whose lifetime follows the native pointer it
 * holds. The constructor gives the base observation proxy the upcast pointer and keeps the
 * unconverted one for its own calls. Dispose frees the native object only when this wrapper owns
 * it, then clears the pointer and disposes the base. getRMS reads the value natively and throws
 * any error the binding layer recorded instead of returning it.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Web;
using System.Windows;


using Brimeto.Brasatec.DriverProxy.Common.Windows;
using App.Gnss;
using System;
using System.Runtime.InteropServices;

public class IRMSObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer as converted by the upcast call, while this field keeps the
  /// original pointer used by getRMS and the delete call.
  /// </summary>
  internal IRMSObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IRMSObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IRMSObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRMSObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // Ownership is cleared before the delete, so a later Dispose from the finalizer or another
      // caller cannot free the native object twice.
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_IRMSObservationProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    return (obj is IRMSObservationProxy) && ((IRMSObservationProxy)obj).swigCPtr.Handle == swigCPtr.Handle;
  }

  public override int GetHashCode() {
    // Derived from the native address, so wrappers that Equals treats as equal also hash alike.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getRMS() {
    double ret = NativeBindings.IRMSObservationProxy_getRMS(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
