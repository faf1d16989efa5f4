/*
 * Wraps a native panorama state-update event that carries one PanoramaStateProxy value. The value
 * constructor creates and owns a native event from the state's integer form, and getState reads
 * the value back and casts it to the same enum. A failure on the native side surfaces as an
 * exception through ErrorState after each call.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

public class PanoramaStateUpdateEventProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public PanoramaStateUpdateEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(PanoramaStateUpdateEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~PanoramaStateUpdateEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        
        // Only an owning wrapper deletes the native event; one made with cMemoryOwn false just
        // drops its pointer.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::CameraFeatures.NativeMethods.delete_PanoramaStateUpdateEventProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality is by native address: two wrappers over one native event are equal, and since Dispose
  /// zeroes the pointer, disposed wrappers compare equal to each other.
  /// </summary>
  public override bool Equals(object obj) {
    return (obj is PanoramaStateUpdateEventProxy && ((PanoramaStateUpdateEventProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    // Truncates the 64-bit address to int, so equal wrappers hash alike while distinct addresses
    // may share a hash.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public PanoramaStateUpdateEventProxy(PanoramaStateProxy panoramaState) : this(global::CameraFeatures.NativeMethods.new_PanoramaStateUpdateEventProxy((int)panoramaState), true) {
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending)
    {
      // Let's re-throw our pending exception
      throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    }
  }
  public PanoramaStateProxy getState() {
    int ret = global::CameraFeatures.NativeMethods.PanoramaStateUpdateEventProxy_getState(swigCPtr);
    if (global::CameraFeatures.NativeMethods.ErrorState.Pending)
    {
      // Let's re-throw our pending exception
      
      throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
    }
    return (PanoramaStateProxy)ret;
  }

}

}
