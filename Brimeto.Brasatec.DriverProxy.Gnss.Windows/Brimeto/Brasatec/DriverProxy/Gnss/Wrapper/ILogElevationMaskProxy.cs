/*
 * Wraps a native elevation-mask log record and offers a single read of its mask as a double. It
 * uses the same owned-pointer, upcast and dispose handling as the other ILogInfoProxy subclasses.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ILogElevationMaskProxy : ILogInfoProxy {
  private HandleRef swigCPtr;

  internal ILogElevationMaskProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogElevationMaskProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  internal static HandleRef GetCPtr(ILogElevationMaskProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogElevationMaskProxy() {
    Dispose();
  
  }

  public override void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogElevationMaskProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
  }

  public override bool Equals(object obj) {
    ILogElevationMaskProxy swig_el = obj as ILogElevationMaskProxy;
    return (swig_el != null) ? (swigCPtr.Handle.ToInt64() == swig_el.swigCPtr.Handle.ToInt64()) : false;
  }
  
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  
  /// <summary>
  /// Reads the value directly from native memory on each call. A pending native error is thrown
  /// before the value is returned.
  /// </summary>
  public virtual double getElevationMask() {
    double ret = NativeBindings.ILogElevationMaskProxy_getElevationMask(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
