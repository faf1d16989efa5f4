/*
 * Wraps a native video-resolution capture parameter. It can list and query the resolutions the
 * device supports, and read or change the active one. ResolutionProxy values cross the native
 * boundary as plain ints. A returned list is wrapped in a ResolutionVector that owns its native
 * memory. After each native call the pending error in NativeMethods.ErrorState is rethrown.
 * Dispose releases the native object only when owned, then calls the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

/*
* This wrapper imports C++ classes as C# classes.
*/
public class ICaptureParameterVideoResolutionProxy : IVideoCaptureParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base proxy receives the upcast pointer, while swigCPtr keeps the original pointer that the
  /// resolution-specific native calls expect.
  /// </summary>
  public ICaptureParameterVideoResolutionProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.ICaptureParameterVideoResolution_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICaptureParameterVideoResolutionProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterVideoResolutionProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeMethods.delete_ICaptureParameterVideoResolution(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Two proxies are equal only when they wrap the same native address, so separate wrappers around
  /// one native object compare equal.
  /// </summary>
  public override bool Equals(System.Object obj) {
  bool equal = false;
  if (obj is ICaptureParameterVideoResolutionProxy) {
      equal = (swigCPtr.Handle == ((ICaptureParameterVideoResolutionProxy)obj).swigCPtr.Handle);
  }
  return equal;
}

  /// <summary>
  /// In a 64-bit process the cast keeps only the low 32 bits, e.g. address 0x100000010 hashes to
  /// 16. Distinct objects can therefore share a hash, while Equals still tells them apart.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The vector is created with ownership true, so the returned ResolutionVector frees the native
  /// list when it is disposed or finalized.
  /// </summary>
  public virtual ResolutionVector listSupportedResolutions() {
    ResolutionVector ret = new ResolutionVector(NativeMethods.ICaptureParameterVideoResolution_listSupportedResolutions(swigCPtr), true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual bool isSupported(ResolutionProxy videoResolution) {
    bool ret = NativeMethods.ICaptureParameterVideoResolution_isSupported(swigCPtr, (int)videoResolution);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// The native int is cast to ResolutionProxy without a range check, so a value that matches no
  /// named member comes back as an unnamed enum value rather than an error.
  /// </summary>
  public virtual ResolutionProxy getResolution() {
    int ret = NativeMethods.ICaptureParameterVideoResolution_getResolution(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return (ResolutionProxy)ret;
  }

  public virtual void setResolution(ResolutionProxy resolution) {
    NativeMethods.ICaptureParameterVideoResolution_setResolution(swigCPtr, (int)resolution);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
