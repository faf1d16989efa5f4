/*
 * Wraps a native panorama feature, forwarding the held handle to NativeMethods to register
 * listeners, start and stop a panorama, estimate one from capture parameters, and read its state.
 * There are three listener kinds, for images, state and status, and each has an add and a remove
 * method that passes the listener as its own native handle. Every call checks
 * NativeMethods.ErrorState afterward and throws any pending error. Dispose releases the native
 * object only when this wrapper owns it and then disposes the base class.
 */
using System;
using System.Runtime.InteropServices;
using CameraFeatures;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

public class ICameraFeaturePanoramaProxy : ICameraFeatureProxy {
  /// <summary>
  /// Handle to the native panorama object, kept apart from the upcast pointer given to the base,
  /// and zeroed once Dispose has run.
  /// </summary>
  private HandleRef swigCPtr;

  public ICameraFeaturePanoramaProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.ICameraFeaturePanoramaProxy_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICameraFeaturePanoramaProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICameraFeaturePanoramaProxy() {
    Dispose();
  }

  public override void Dispose() {
    // The lock keeps the finalizer and an explicit Dispose from overlapping. Ownership is cleared
    // before deletion, so the native object is deleted at most once.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_ICameraFeaturePanoramaProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is ICameraFeaturePanoramaProxy) {
      ICameraFeaturePanoramaProxy p = (ICameraFeaturePanoramaProxy)obj;
      // Two wrappers are equal exactly when they point at the same native panorama object.
      equal = (swigCPtr.Handle.ToInt64() == p.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void addPanoramaImageListener(IPanoramaImageListenerProxy panoramaImageListener) {
    // A null listener is forwarded as whatever handle IPanoramaImageListenerProxy.getCPtr
    // produces; this method adds no null check of its own.
    NativeMethods.ICameraFeaturePanoramaProxy_addPanoramaImageListener(swigCPtr, IPanoramaImageListenerProxy.getCPtr(panoramaImageListener));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual void removePanoramaImageListener(IPanoramaImageListenerProxy panoramaImageListener) {
    NativeMethods.ICameraFeaturePanoramaProxy_removePanoramaImageListener(swigCPtr, IPanoramaImageListenerProxy.getCPtr(panoramaImageListener));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual void addPanoramaStateListener(IPanoramaStateListenerProxy panoramaStateListener) {
    NativeMethods.ICameraFeaturePanoramaProxy_addPanoramaStateListener(swigCPtr, IPanoramaStateListenerProxy.getCPtr(panoramaStateListener));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual void removePanoramaStateListener(IPanoramaStateListenerProxy panoramaStateListener) {
    NativeMethods.ICameraFeaturePanoramaProxy_removePanoramaStateListener(swigCPtr, IPanoramaStateListenerProxy.getCPtr(panoramaStateListener));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual void addPanoramaStatusListener(IPanoramaStatusListenerProxy panoramaStatusListener) {
    NativeMethods.ICameraFeaturePanoramaProxy_addPanoramaStatusListener(swigCPtr, IPanoramaStatusListenerProxy.getCPtr(panoramaStatusListener));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual void removePanoramaStatusListener(IPanoramaStatusListenerProxy panoramaStatusListener) {
    NativeMethods.ICameraFeaturePanoramaProxy_removePanoramaStatusListener(swigCPtr, IPanoramaStatusListenerProxy.getCPtr(panoramaStatusListener));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  /// <summary>
  /// Returns nothing. In this class, panorama images, state and status can be followed only through
  /// the registered listeners or by calling getPanoramaState.
  /// </summary>
  public virtual void startPanorama(ICaptureParameterVector captureParameters) {
    NativeMethods.ICameraFeaturePanoramaProxy_startPanorama(swigCPtr, ICaptureParameterVector.GetCPtr(captureParameters));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual void stopPanorama() {
    NativeMethods.ICameraFeaturePanoramaProxy_stopPanorama(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual IPanoramaEstimateProxy estimatePanorama(ICaptureParameterVector captureParameters) {
    IntPtr cPtr = NativeMethods.ICameraFeaturePanoramaProxy_estimatePanorama(swigCPtr, ICaptureParameterVector.GetCPtr(captureParameters));
    // A zero pointer gives null. Otherwise the estimate wrapper is created with ownership set to
    // true, so the caller holds the native estimate.
    IPanoramaEstimateProxy ret = (cPtr == IntPtr.Zero) ? null : new IPanoramaEstimateProxy(cPtr, true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual PanoramaStateProxy getPanoramaState() {
    int ret = NativeMethods.ICameraFeaturePanoramaProxy_getPanoramaState(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    // As with the focus state, the native int is cast without a range check, so an unlisted value
    // becomes an unnamed PanoramaStateProxy value.
    return (PanoramaStateProxy)ret;
  }

}

}
