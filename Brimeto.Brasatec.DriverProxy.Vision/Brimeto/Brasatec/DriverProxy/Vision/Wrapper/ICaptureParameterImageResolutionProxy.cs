namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class ICaptureParameterImageResolutionProxy : ICaptureParameterProxy {
  private HandleRef swigCPtr;

  public ICaptureParameterImageResolutionProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::CameraFeatures.NativeMethods.ICaptureParameterImageResolutionProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterImageResolutionProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterImageResolutionProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_ICaptureParameterImageResolutionProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual ResolutionProxy getResolution() {
    ResolutionProxy ret = (ResolutionProxy)global::CameraFeatures.NativeMethods.ICaptureParameterImageResolutionProxy_getResolution(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setResolution(ResolutionProxy resolution) {
    global::CameraFeatures.NativeMethods.ICaptureParameterImageResolutionProxy_setResolution(swigCPtr, (int)resolution);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  public virtual bool isSupported(ResolutionProxy resolution) {
    bool ret = global::CameraFeatures.NativeMethods.ICaptureParameterImageResolutionProxy_isSupported(swigCPtr, (int)resolution);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual ResolutionVector listSupportedResolutions() {
    IntPtr cPtr = global::CameraFeatures.NativeMethods.ICaptureParameterImageResolutionProxy_listSupportedResolutions(swigCPtr);
    ResolutionVector ret = (cPtr == IntPtr.Zero) ? null : new ResolutionVector(cPtr, false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
