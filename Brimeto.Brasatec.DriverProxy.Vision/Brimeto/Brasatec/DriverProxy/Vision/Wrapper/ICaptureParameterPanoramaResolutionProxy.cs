namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class ICaptureParameterPanoramaResolutionProxy : ICaptureParameterProxy {
  private HandleRef swigCPtr;

  public ICaptureParameterPanoramaResolutionProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::CameraFeatures.NativeMethods.ICaptureParameterPanoramaResolutionProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterPanoramaResolutionProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterPanoramaResolutionProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_ICaptureParameterPanoramaResolutionProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual PanoramaResolutionVector listSupportedResolutions() {
    IntPtr cPtr = global::CameraFeatures.NativeMethods.ICaptureParameterPanoramaResolutionProxy_listSupportedResolutions(swigCPtr);
    PanoramaResolutionVector ret = (cPtr == IntPtr.Zero) ? null : new PanoramaResolutionVector(cPtr, false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual bool isSupported(PanoramaResolutionProxy resolution) {
    bool ret = global::CameraFeatures.NativeMethods.ICaptureParameterPanoramaResolutionProxy_isSupported(swigCPtr, (int)resolution);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual PanoramaResolutionProxy getResolution() {
    PanoramaResolutionProxy ret = (PanoramaResolutionProxy)global::CameraFeatures.NativeMethods.ICaptureParameterPanoramaResolutionProxy_getResolution(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setResolution(PanoramaResolutionProxy resolution) {
    global::CameraFeatures.NativeMethods.ICaptureParameterPanoramaResolutionProxy_setResolution(swigCPtr, (int)resolution);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

}

}
