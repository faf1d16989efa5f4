/*
 * Wraps a native epoch observation and exposes its epoch number as an int read through
 * NativeBindings. It keeps its own native pointer and passes the upcast pointer to the observation
 * base. Dispose deletes the native object only when owned, then hands on to the base.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IEpochObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  internal IEpochObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IEpochObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IEpochObservationProxy obj) {
    return (obj != null) ? obj.swigCPtr : new HandleRef(null, IntPtr.Zero);
  }

  ~IEpochObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IEpochObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IEpochObservationProxy) {
      equal = (((IEpochObservationProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual int getEpoch() {
    int ret = NativeBindings.IEpochObservationProxy_getEpoch(swigCPtr);
    // A native error recorded during the call is rethrown here, so the caller never sees a value
    // from a failed call.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
