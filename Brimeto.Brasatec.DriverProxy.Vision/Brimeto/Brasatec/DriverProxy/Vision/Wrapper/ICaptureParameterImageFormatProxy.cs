namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class ICaptureParameterImageFormatProxy : ICaptureParameterProxy {
  private HandleRef swigCPtr;

  public ICaptureParameterImageFormatProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::CameraFeatures.NativeMethods.ICaptureParameterImageFormatProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterImageFormatProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterImageFormatProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_ICaptureParameterImageFormatProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual IImageFormatProxy createImageFormat(ImageFormatTypeProxy imageFormatType) {
    IntPtr cPtr = global::CameraFeatures.NativeMethods.ICaptureParameterImageFormatProxy_createImageFormat(swigCPtr, (int)imageFormatType);
    IImageFormatProxy ret = (cPtr == IntPtr.Zero) ? null : new IImageFormatProxy(cPtr, false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual IImageFormatProxy getDefaultImageFormat() {
    IntPtr cPtr = global::CameraFeatures.NativeMethods.ICaptureParameterImageFormatProxy_getDefaultImageFormat(swigCPtr);
    IImageFormatProxy ret = (cPtr == IntPtr.Zero) ? null : new IImageFormatProxy(cPtr, false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual IImageFormatProxy getImageFormat() {
    IntPtr cPtr = global::CameraFeatures.NativeMethods.ICaptureParameterImageFormatProxy_getImageFormat(swigCPtr);
    IImageFormatProxy ret = (cPtr == IntPtr.Zero) ? null : new IImageFormatProxy(cPtr, false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual bool isSupported(ImageFormatTypeProxy imageFormatType) {
    bool ret = global::CameraFeatures.NativeMethods.ICaptureParameterImageFormatProxy_isSupported(swigCPtr, (int)imageFormatType);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setImageFormat(IImageFormatProxy imageFormat) {
    global::CameraFeatures.NativeMethods.ICaptureParameterImageFormatProxy_setImageFormat(swigCPtr, IImageFormatProxy.getCPtr(imageFormat));
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  public virtual ImageFormatTypeVector listSupportedImageFormatTypes() {
    IntPtr cPtr = global::CameraFeatures.NativeMethods.ICaptureParameterImageFormatProxy_listSupportedImageFormatTypes(swigCPtr);
    ImageFormatTypeVector ret = (cPtr == IntPtr.Zero) ? null : new ImageFormatTypeVector(cPtr, false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
