namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class ICaptureParameterPanoramaExposureModeProxy : ICaptureParameterProxy {
  private HandleRef swigCPtr;

  public ICaptureParameterPanoramaExposureModeProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::CameraFeatures.NativeMethods.ICaptureParameterPanoramaExposureModeProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterPanoramaExposureModeProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterPanoramaExposureModeProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_ICaptureParameterPanoramaExposureModeProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual PanoramaExposureModeVector listSupportedExposureModes() {
    IntPtr cPtr = global::CameraFeatures.NativeMethods.ICaptureParameterPanoramaExposureModeProxy_listSupportedExposureModes(swigCPtr);
    PanoramaExposureModeVector ret = (cPtr == IntPtr.Zero) ? null : new PanoramaExposureModeVector(cPtr, false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual bool isSupported(PanoramaExposureModeProxy exposureMode) {
    bool ret = global::CameraFeatures.NativeMethods.ICaptureParameterPanoramaExposureModeProxy_isSupported(swigCPtr, (int)exposureMode);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual PanoramaExposureModeProxy getExposureMode() {
    PanoramaExposureModeProxy ret = (PanoramaExposureModeProxy)global::CameraFeatures.NativeMethods.ICaptureParameterPanoramaExposureModeProxy_getExposureMode(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setExposureMode(PanoramaExposureModeProxy exposureMode) {
    global::CameraFeatures.NativeMethods.ICaptureParameterPanoramaExposureModeProxy_setExposureMode(swigCPtr, (int)exposureMode);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

}

}
