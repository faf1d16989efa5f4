/*
 * Wraps a native GNSS observation that reports a motion state, which getState reads as a
 * MotionStateProxy value. Lifetime and equality follow the shared pattern: the base class gets an
 * upcast pointer, and Dispose deletes the native object only when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IMotionStateObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;
  internal IMotionStateObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.SWIGIMotionStateObservationProxyUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IMotionStateObservationProxy obj) {
    if (obj != null)
      return obj.swigCPtr;
    else
      return new HandleRef(null, IntPtr.Zero);
  }

  ~IMotionStateObservationProxy() {
    Dispose();
  }

  override public void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IMotionStateObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IMotionStateObservationProxy)
      equal = (swigCPtr.Handle == ((IMotionStateObservationProxy)obj).swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual MotionStateProxy getState() {
    // Converts the native result with an explicit cast, then rethrows any pending native exception
    // before the value is returned.
    MotionStateProxy ret = (MotionStateProxy)NativeBindings.IMotionStateObservationProxy_getState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
