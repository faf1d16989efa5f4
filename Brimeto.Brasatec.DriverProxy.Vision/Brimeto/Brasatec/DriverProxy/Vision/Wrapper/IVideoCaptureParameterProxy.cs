/*
 * Wraps a native video capture parameter object as a subclass of the general capture parameter
 * proxy. The constructor hands the base an upcast pointer and keeps the original pointer. Dispose
 * deletes the native object only when this wrapper owns it, then clears the handle and lets the
 * base dispose its own. Equality and hashing use the native address.
 */
using System;
using System.Runtime.InteropServices;
using CameraFeatures;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

public class IVideoCaptureParameterProxy : ICaptureParameterProxy {
  private HandleRef swigCPtr;

  internal IVideoCaptureParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.IVideoCaptureParameterProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetNativeHandle(IVideoCaptureParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IVideoCaptureParameterProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_IVideoCaptureParameter(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IVideoCaptureParameterProxy)
      equal = (swigCPtr.Handle.ToInt64() == ((IVideoCaptureParameterProxy)obj).swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

}

}
