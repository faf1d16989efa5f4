/*
 * Wraps a native RTX position-type observation that extends IGNSSObservationProxy. It exposes
 * getRTXPositionType and deletes the native object on Dispose when this wrapper owns it.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IRTXPositionTypeObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base class gets the pointer after the Upcast binding converts it. This class keeps the
  /// unconverted pointer for its own calls and its delete.
  /// </summary>
  internal IRTXPositionTypeObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IRTXPositionTypeObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRTXPositionTypeObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRTXPositionTypeObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The ownership flag is inherited and is cleared here, so base.Dispose already sees it
          // as false.
          swigCMemOwn = false;
          NativeBindings.delete_IRTXPositionTypeObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    if (this == obj) return true;
    IRTXPositionTypeObservationProxy rhs = obj as IRTXPositionTypeObservationProxy;
    if (rhs == null) return false;
    if(this.swigCPtr.Handle.ToInt64() != rhs.swigCPtr.Handle.ToInt64()) return false;
    return true;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual RTXPositionTypeProxy getRTXPositionType() {
    // The native result is cast straight to the enum, so any value it returns passes through
    // without a range check.
    RTXPositionTypeProxy ret = (RTXPositionTypeProxy)NativeBindings.IRTXPositionTypeObservationProxy_getRTXPositionType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
