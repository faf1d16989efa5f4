namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class IImageFormatProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IImageFormatProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IImageFormatProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IImageFormatProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_IImageFormatProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual ImageFormatTypeProxy getFormatType() {
    ImageFormatTypeProxy ret = (ImageFormatTypeProxy)global::CameraFeatures.NativeMethods.IImageFormatProxy_getFormatType(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual IImageFormatProxy clone() {
    IntPtr cPtr = global::CameraFeatures.NativeMethods.IImageFormatProxy_clone(swigCPtr);
    IImageFormatProxy ret = (cPtr == IntPtr.Zero) ? null : new IImageFormatProxy(cPtr, false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public static IImageFormatJpegProxy getIImageFormatJpeg(IImageFormatProxy iObj) {
    IntPtr cPtr = global::CameraFeatures.NativeMethods.IImageFormatProxy_getIImageFormatJpeg(IImageFormatProxy.getCPtr(iObj));
    IImageFormatJpegProxy ret = (cPtr == IntPtr.Zero) ? null : new IImageFormatJpegProxy(cPtr, false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
