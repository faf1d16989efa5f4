/*
 * Wraps a native antenna log record and exposes the antenna it refers to. It has the same pointer
 * handling, ownership flag and dispose chain as the other ILogInfoProxy subclasses.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ILogAntennaProxy : ILogInfoProxy {
  private HandleRef swigCPtr;

  internal ILogAntennaProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogAntennaProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  internal static HandleRef GetCPtr(ILogAntennaProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogAntennaProxy() {
    Dispose();
  
  }

  /// <summary>
  /// The lock plus the zeroed handle make a second call, or a later finalizer run, skip the native
  /// delete, while the base Dispose still runs each time.
  /// </summary>
  public override void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogAntennaProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
  }

  public override bool Equals(object obj) {
    ILogAntennaProxy swig_el = obj as ILogAntennaProxy;
    return (swig_el != null) ? (swigCPtr.Handle.ToInt64() == swig_el.swigCPtr.Handle.ToInt64()) : false;
  }
  
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  
  public virtual IAntennaProxy getAntenna() {
    // The antenna wrapper is created non-owning (false). If the native call recorded an error, the
    // check that follows throws it and ret is discarded.
    IAntennaProxy ret = new IAntennaProxy(NativeBindings.ILogAntennaProxy_getAntenna(swigCPtr), false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
