/*
 * Wraps a native video-quality capture parameter and forwards reads and writes of its double
 * quality value to NativeMethods through the held handle. Each call checks
 * NativeMethods.ErrorState afterwards and throws any pending native error. Dispose deletes the
 * native object only when this proxy owns it, then hands off to the base proxy.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

/*
* This wrapper imports C++ classes as C# classes.
*/
public class ICaptureParameterVideoQualityProxy : ICaptureParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base is given the pointer converted by the upcast helper, and this class keeps the
  /// original pointer for its own native calls, so each level reaches the object through its own
  /// pointer type.
  /// </summary>
  public ICaptureParameterVideoQualityProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.ICaptureParameterVideoQuality_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterVideoQualityProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterVideoQualityProxy() {
    Dispose();
  }

  /// <summary>
  /// The lock keeps two Dispose calls, or a Dispose and the finalizer, from both passing the
  /// ownership check. Clearing the inherited flag before the delete makes any later call skip the
  /// delete.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeMethods.delete_ICaptureParameterVideoQuality(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(System.Object obj) {
  bool equal = false;
  if (obj is ICaptureParameterVideoQualityProxy) {
      equal = (swigCPtr.Handle == ((ICaptureParameterVideoQualityProxy)obj).swigCPtr.Handle);
  }
  return equal;
}

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getVideoQuality() {
    double ret = NativeMethods.ICaptureParameterVideoQuality_getVideoQuality(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// The quality value is passed through unchanged, so nothing on this side checks its range; a
  /// native rejection shows up only as the pending error rethrown here.
  /// </summary>
  public virtual void setVideoQuality(double quality) {
    NativeMethods.ICaptureParameterVideoQuality_setVideoQuality(swigCPtr, quality);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
