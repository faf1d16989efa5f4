/*
 * Wraps a native integer sensor property and offers a static converter from a generic sensor
 * property wrapper. Lifetime and equality track the native pointer, which is deleted on Dispose
 * only when this wrapper owns it.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IReceiverIdPropertyProxy : IIntegerSensorProperty {
  private HandleRef swigCPtr;

  internal IReceiverIdPropertyProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IReceiverIdPropertyProxySWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(IReceiverIdPropertyProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IReceiverIdPropertyProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IReceiverIdPropertyProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IReceiverIdPropertyProxy) {
      equal = (((IReceiverIdPropertyProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public static IReceiverIdPropertyProxy getReceiverIdProperty(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISensorPropertyProxy iObj) {
    // A null iObj is passed on as a zero handle.
    IntPtr cPtr = NativeBindings.IReceiverIdPropertyProxy_getReceiverIdProperty(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ISensorPropertyProxy.getCPtr(iObj));
    // A zero result gives null. Otherwise the wrapper is made non-owning, so disposing it never
    // deletes the native object it points to.
    IReceiverIdPropertyProxy ret = (cPtr == IntPtr.Zero) ? null : new IReceiverIdPropertyProxy(cPtr, false);
    // The check runs after wrapping, so a pending native error is thrown and the new wrapper is
    // discarded unused.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
