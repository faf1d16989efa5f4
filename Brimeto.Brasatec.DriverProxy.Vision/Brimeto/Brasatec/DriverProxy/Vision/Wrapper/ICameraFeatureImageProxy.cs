/*
 * Wraps a native image-capture feature. Each captureImage call forwards the held handle, and
 * optionally a parameter vector, to NativeMethods and turns the returned pointer into an
 * ICaptureProxy. Dispose deletes the native object only when this wrapper owns it, then clears the
 * handle and disposes the base.
 */
using System;
using System.Runtime.InteropServices;
using CameraFeatures;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

public class ICameraFeatureImageProxy : ICameraFeatureProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// As in the other feature wrappers, the base gets the upcast pointer and this class keeps cPtr
  /// for its own native calls.
  /// </summary>
  public ICameraFeatureImageProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.ICameraFeatureImageProxy_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICameraFeatureImageProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICameraFeatureImageProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_ICameraFeatureImageProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is ICameraFeatureImageProxy) {
      ICameraFeatureImageProxy p = (ICameraFeatureImageProxy)obj;
      equal = (swigCPtr.Handle.ToInt64() == p.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual ICaptureProxy captureImage() {
    IntPtr cPtr = NativeMethods.ICameraFeatureImageProxy_captureImage(swigCPtr);
    // A zero pointer yields null instead of a wrapper. A non-zero pointer is wrapped with
    // ownership set to true, which hands the native capture to the caller.
    ICaptureProxy ret = (cPtr == IntPtr.Zero) ? null : new ICaptureProxy(cPtr, true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual ICaptureProxy captureImage(ICaptureParameterVector captureParameters) {
    IntPtr cPtr = NativeMethods.ICameraFeatureImageProxy_captureImage(swigCPtr, ICaptureParameterVector.GetCPtr(captureParameters));
    // Follows the same rule as the parameterless overload: null on a zero pointer, otherwise an
    // owning wrapper.
    ICaptureProxy ret = (cPtr == IntPtr.Zero) ? null : new ICaptureProxy(cPtr, true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
