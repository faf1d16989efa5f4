/*
 * Wraps a native event that carries a new FocusStateProxy value. The public constructor allocates
 * the native object and owns it, and Dispose, also run by the finalizer, deletes it at most once.
 * Native calls are each followed by an ErrorState check that rethrows a pending native error.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;

public class FocusStateChangedEventProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn
  ;

  internal FocusStateChangedEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(FocusStateChangedEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~FocusStateChangedEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // With the lock and the handle zeroed after the delete, a second Dispose finds nothing to
    // free.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          CameraFeatures.NativeMethods.delete_FocusStateChangedEventProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    // Equality compares native addresses, so it tells whether two wrappers share one native event,
    // not whether their states match.
    if (obj is FocusStateChangedEventProxy)
      equal = (((FocusStateChangedEventProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The state is passed to the native constructor as its int value.
  /// </summary>
  public FocusStateChangedEventProxy(FocusStateProxy state) : this(CameraFeatures.NativeMethods.new_FocusStateChangedEventProxy((int)state), true) {
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  public FocusStateProxy getState() {
    int ret = CameraFeatures.NativeMethods.FocusStateChangedEventProxy_getState(swigCPtr);
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
    // The int from native code is cast back to FocusStateProxy without checking that it names a
    // defined state.
    return (FocusStateProxy)ret;
  }

}

}
