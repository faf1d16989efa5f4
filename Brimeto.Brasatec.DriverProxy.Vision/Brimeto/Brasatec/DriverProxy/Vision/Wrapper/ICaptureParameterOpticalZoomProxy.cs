namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class ICaptureParameterOpticalZoomProxy : ICaptureParameterProxy {
  private HandleRef swigCPtr;

  public ICaptureParameterOpticalZoomProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::CameraFeatures.NativeMethods.ICaptureParameterOpticalZoomProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterOpticalZoomProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterOpticalZoomProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_ICaptureParameterOpticalZoomProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual double getMagnification(int zoomStep) {
    double ret = global::CameraFeatures.NativeMethods.ICaptureParameterOpticalZoomProxy_getMagnification(swigCPtr, zoomStep);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual int getNumberOfSteps() {
    int ret = global::CameraFeatures.NativeMethods.ICaptureParameterOpticalZoomProxy_getNumberOfSteps(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual int getZoomStep() {
    int ret = global::CameraFeatures.NativeMethods.ICaptureParameterOpticalZoomProxy_getZoomStep(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setZoomStep(int zoomStep) {
    global::CameraFeatures.NativeMethods.ICaptureParameterOpticalZoomProxy_setZoomStep(swigCPtr, zoomStep);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

}

}
