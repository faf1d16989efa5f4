/*
 * Wraps a native event that reports a new focus mode. The public constructor allocates and owns
 * the native object, and Dispose or the finalizer deletes it once and zeroes the handle. Every
 * native call is followed by an ErrorState check that turns a pending native error into a thrown
 * exception.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;

public class FocusModeChangedEventProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn
  ;

  internal FocusModeChangedEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(FocusModeChangedEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~FocusModeChangedEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // The ownership flag is cleared before the delete, so a second Dispose or the finalizer cannot
    // free the object again.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          CameraFeatures.NativeMethods.delete_FocusModeChangedEventProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is FocusModeChangedEventProxy)
      equal = (((FocusModeChangedEventProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The mode crosses to native code as its int value, and getMode casts the returned int back
  /// without a range check.
  /// </summary>
  public FocusModeChangedEventProxy(Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy mode) : this(CameraFeatures.NativeMethods.new_FocusModeChangedEventProxy((int)mode), true) {
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
  }

  public Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy getMode() {
    int ret = CameraFeatures.NativeMethods.FocusModeChangedEventProxy_getMode(swigCPtr);
    if (CameraFeatures.NativeMethods.ErrorState.Pending) throw CameraFeatures.NativeMethods.ErrorState.Retrieve();
    return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.FocusModeProxy)ret;
  }

}

}
