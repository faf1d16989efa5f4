/*
 * Wraps a native focus-changed event that carries a focus distance. The public constructor
 * allocates and owns the native object, and Dispose or the finalizer deletes it once. Each native
 * call is followed by a check that rethrows a pending native error.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;

public class FocusChangedEventProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn
  ;

  internal FocusChangedEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(FocusChangedEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~FocusChangedEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // Zeroing the handle under the lock turns repeat Dispose calls into no-ops.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          CameraFeatures.NativeMethods.delete_FocusChangedEventProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is FocusChangedEventProxy)
      equal = (((FocusChangedEventProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // Hashes the same handle that Equals compares, so equal wrappers share a hash code.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public FocusChangedEventProxy(double focusDistance) : this(CameraFeatures.NativeMethods.new_FocusChangedEventProxy(focusDistance), true) {
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  public double getFocusDistance() {
    double ret = CameraFeatures.NativeMethods.FocusChangedEventProxy_getFocusDistance(swigCPtr);
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
