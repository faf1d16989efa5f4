/*
 * Wraps a native panorama status-update event that holds a panorama estimate. The public
 * constructor passes the estimate's native pointer to create an owned native event. getEstimate
 * hands back a new wrapper over the pointer the native event returns. Failures reported by the
 * native side are rethrown from ErrorState after each call.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

public class PanoramaStatusUpdateEventProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public PanoramaStatusUpdateEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(PanoramaStatusUpdateEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~PanoramaStatusUpdateEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        
        // Deletes only when owned; clearing the flag first keeps a repeat Dispose from deleting
        // again.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_PanoramaStatusUpdateEventProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    // Equal when both wrappers hold the same native address, whatever wrapper instances they are.
    return (obj is PanoramaStatusUpdateEventProxy && ((PanoramaStatusUpdateEventProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// A null estimate reaches native code as a zero pointer, because getCPtr maps null to
  /// IntPtr.Zero.
  /// </summary>
  public PanoramaStatusUpdateEventProxy(IPanoramaEstimateProxy estimate) : this(global::CameraFeatures.NativeMethods.new_PanoramaStatusUpdateEventProxy(IPanoramaEstimateProxy.getCPtr(estimate)), true) {
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending)
    {
      // Let's re-throw our pending exception
      throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    }
  }
  public IPanoramaEstimateProxy getEstimate() {
    // The wrapper is created non-owning, so disposing it never deletes the native estimate; each
    // call builds a fresh wrapper object even for the same pointer.
    IPanoramaEstimateProxy ret = new IPanoramaEstimateProxy(global::CameraFeatures.NativeMethods.PanoramaStatusUpdateEventProxy_getEstimate(swigCPtr), false);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending)
    {
      // Let's re-throw our pending exception
      
      throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    }
    return ret;
  }

}

}
