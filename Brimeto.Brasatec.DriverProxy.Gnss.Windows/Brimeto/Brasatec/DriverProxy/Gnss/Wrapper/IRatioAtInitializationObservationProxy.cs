/*
 * Wraps a native observation that reports a ratio and adds one getter to the observation base. The
 * native object is deleted on Dispose only when this wrapper owns it, and equality follows its
 * address.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRatioAtInitializationObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted to the observation base type, while swigCPtr keeps the
  /// original for the calls specific to this class.
  /// </summary>
  internal IRatioAtInitializationObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IRatioAtInitializationObservationProxySWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(IRatioAtInitializationObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRatioAtInitializationObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IRatioAtInitializationObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IRatioAtInitializationObservationProxy) {
      equal = (((IRatioAtInitializationObservationProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getRatio() {
    double ret = NativeBindings.IRatioAtInitializationObservationProxy_getRatio(swigCPtr);
    // A native error during the call is stored as a pending exception and thrown here, so the
    // caller never gets a ratio returned alongside a failure.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
