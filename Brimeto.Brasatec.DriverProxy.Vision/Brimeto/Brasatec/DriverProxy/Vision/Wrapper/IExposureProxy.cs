/*
 * Base proxy for native exposure objects, shared by the manual and automatic wrappers. It owns the
 * ownership flag they all clear during Dispose, and reports which exposure type the native object
 * is. Its native calls are followed by the same pending-error check that rethrows native failures.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

/*
* This wrapper imports C++ classes as C# classes.
*/
public class IExposureProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// Protected and shared with derived proxies, so whichever Dispose deletes first turns it off for
  /// every level.
  /// </summary>
  protected bool swigCMemOwn;

  internal IExposureProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy gives a zero handle. For a derived proxy this returns the upcast pointer stored
  /// here, not the derived one.
  /// </summary>
  internal static HandleRef ToHandleRef(IExposureProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IExposureProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeMethods.delete_IExposure(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(System.Object obj) {
  bool equal = false;
  if (obj is IExposureProxy) {
      equal = (swigCPtr.Handle == ((IExposureProxy)obj).swigCPtr.Handle);
  }
  return equal;
}

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The native int is cast straight to ExposureTypeProxy, so callers can use the result to choose
  /// between the manual and automatic wrappers without any range check here.
  /// </summary>
  public virtual ExposureTypeProxy getExposureType() {
    ExposureTypeProxy ret = (ExposureTypeProxy)NativeMethods.IExposure_getExposureType(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
