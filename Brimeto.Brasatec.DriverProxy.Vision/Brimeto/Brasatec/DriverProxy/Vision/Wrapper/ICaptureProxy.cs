/*
 * Wraps a native capture object. It reports the capture type and can produce an owned native copy
 * through clone. Like the other root proxies, it tracks ownership in swigCMemOwn, deletes the
 * native object at most once under a lock, and rethrows any error NativeMethods.ErrorState reports
 * after a native call.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

/*
* This wrapper imports C++ classes as C# classes.
*/
public class ICaptureProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// Protected so that derived proxies can share and clear the same flag and keep the delete from
  /// happening twice.
  /// </summary>
  protected bool swigCMemOwn;

  public ICaptureProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeMethods.delete_ICapture(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(System.Object obj) {
  bool equal = false;
  if (obj is ICaptureProxy) {
      equal = (swigCPtr.Handle == ((ICaptureProxy)obj).swigCPtr.Handle);
  }
  return equal;
}

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual CaptureTypeProxy getCaptureType() {
    CaptureTypeProxy ret = (CaptureTypeProxy)NativeMethods.ICapture_getCaptureType(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// A zero pointer from native code yields null instead of a proxy. Otherwise the copy is wrapped
  /// with ownership true, so disposing the returned proxy frees the copy and leaves this object
  /// alone.
  /// </summary>
  public virtual ICaptureProxy clone() {
    IntPtr cPtr = NativeMethods.ICapture_clone(swigCPtr);
    ICaptureProxy ret = (cPtr == IntPtr.Zero) ? null : new ICaptureProxy(cPtr, true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
