/*
 * Wraps a native automatic-exposure object. It adds no operations beyond those inherited from
 * IExposureProxy and only manages its own pointer and lifetime. Its Dispose deletes through the
 * automatic-exposure destructor, then calls the base.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

/*
* This wrapper imports C++ classes as C# classes.
*/
public class IExposureAutomaticProxy : IExposureProxy {
  private HandleRef swigCPtr;

  internal IExposureAutomaticProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.IExposureAutomatic_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Gives internal code the derived pointer, not the upcast one the base holds; a null proxy
  /// yields a zero handle.
  /// </summary>
  internal static HandleRef ToAutomaticHandleRef(IExposureAutomaticProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IExposureAutomaticProxy() {
    Dispose();
  }

  /// <summary>
  /// swigCMemOwn is the field declared in IExposureProxy, so clearing it here makes base.Dispose
  /// skip delete_IExposure after delete_IExposureAutomatic has already run.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeMethods.delete_IExposureAutomatic(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(System.Object obj) {
  bool equal = false;
  if (obj is IExposureAutomaticProxy) {
      equal = (swigCPtr.Handle == ((IExposureAutomaticProxy)obj).swigCPtr.Handle);
  }
  return equal;
}

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

}

}
