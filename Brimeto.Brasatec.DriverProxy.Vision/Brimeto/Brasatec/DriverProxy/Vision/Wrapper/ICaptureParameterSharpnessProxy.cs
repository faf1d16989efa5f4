namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class ICaptureParameterSharpnessProxy : ICaptureParameterProxy {
  private HandleRef swigCPtr;

  public ICaptureParameterSharpnessProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::CameraFeatures.NativeMethods.ICaptureParameterSharpnessProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterSharpnessProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterSharpnessProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_ICaptureParameterSharpnessProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual int getMaxSharpnessValue() {
    int ret = global::CameraFeatures.NativeMethods.ICaptureParameterSharpnessProxy_getMaxSharpnessValue(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual int getSharpnessModifier() {
    int ret = global::CameraFeatures.NativeMethods.ICaptureParameterSharpnessProxy_getSharpnessModifier(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setSharpnessModifier(int sharpnessModifier) {
    global::CameraFeatures.NativeMethods.ICaptureParameterSharpnessProxy_setSharpnessModifier(swigCPtr, sharpnessModifier);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

}

}
