/*
 * Wraps a native panorama-update event object behind a handle and exposes its image index and its
 * capture. A wrapper either owns the native object, in which case Dispose or the finalizer deletes
 * it once, or it only borrows the object. After each native call the code checks
 * NativeMethods.ErrorState and throws the pending exception before using the result.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

public class PanoramaUpdateEventProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public PanoramaUpdateEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(PanoramaUpdateEventProxy obj) {
    // A null wrapper yields a zero handle instead of throwing, so callers can pass an absent
    // object to native code.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~PanoramaUpdateEventProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes only when the handle is non-zero and owned. Ownership is cleared before the delete and
  /// the handle is zeroed afterwards, so a second call, including the finalizer's, skips the
  /// delete.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeMethods.delete_PanoramaUpdateEventProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    PanoramaUpdateEventProxy that = obj as PanoramaUpdateEventProxy;
    if (that == null) {
      return false;
    }
    // Equality is by native address, so an owning wrapper and a borrowed wrapper of the same
    // object compare equal.
    return that.swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // The 64-bit address is truncated to int, so distinct objects can share a hash code.
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Creates a native event for the given capture and index and owns it. A null capture is passed
  /// on as a zero handle.
  /// </summary>
  public PanoramaUpdateEventProxy(ICaptureProxy capture, int index) : this(NativeMethods.new_PanoramaUpdateEventProxy__SWIG_0(ICaptureProxy.getCPtr(capture), index), true) {
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public int getImageIndex() {
    int ret = NativeMethods.PanoramaUpdateEventProxy_getImageIndex(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public ICaptureProxy getCapture() {
    // The wrapper is created with ownership false, so disposing it never deletes the capture held
    // by the event.
    ICaptureProxy ret = new ICaptureProxy(NativeMethods.PanoramaUpdateEventProxy_getCapture(swigCPtr), false);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
