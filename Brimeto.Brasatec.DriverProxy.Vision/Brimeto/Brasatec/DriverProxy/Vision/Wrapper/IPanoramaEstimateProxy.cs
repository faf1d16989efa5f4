/*
 * Wraps a native panorama-estimate object behind the pointer held in swigCPtr. Each query is
 * forwarded to a CameraFeatures.NativeMethods entry point, after which the method throws any error
 * the native layer left pending. swigCMemOwn decides what Dispose does, whether it is called
 * directly or from the finalizer: it either deletes the native object or only forgets the pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IPanoramaEstimateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IPanoramaEstimateProxy(System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IPanoramaEstimateProxy obj) {
    // A null wrapper maps to a zero handle, so native calls receive a null pointer rather than
    // raising a .NET exception here.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IPanoramaEstimateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_IPanoramaEstimateProxy(swigCPtr);
        }
        // Clearing the handle turns a second Dispose into a no-op, and later native calls get a
        // zero pointer.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) { 
    return ((obj as IPanoramaEstimateProxy) != null) && (swigCPtr.Handle == ((IPanoramaEstimateProxy) obj).swigCPtr.Handle); 
  } 

  public override int GetHashCode() { 
    // On 64-bit the unchecked cast keeps only the low 32 bits, so a handle of 0x100000010 hashes
    // to 0x10; equal handles still give equal hashes, matching Equals.
    return unchecked((int)(long)swigCPtr.Handle); 
  }

  public virtual int getImagesCompleted() {
    int ret = global::CameraFeatures.NativeMethods.IPanoramaEstimateProxy_getImagesCompleted(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual int getImagesTotal() {
    int ret = global::CameraFeatures.NativeMethods.IPanoramaEstimateProxy_getImagesTotal(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.TimeEstimateProxy getTimeEstimate() {
    // The result is built with cMemoryOwn false, so disposing the returned TimeEstimateProxy never
    // deletes the native time estimate through that wrapper.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.TimeEstimateProxy ret = new Brimeto.Brasatec.DriverProxy.Common.Wrapper.TimeEstimateProxy(global::CameraFeatures.NativeMethods.IPanoramaEstimateProxy_getTimeEstimate(swigCPtr), false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
