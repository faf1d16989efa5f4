/*
 * Wraps a native manual-exposure object. It exposes the allowed exposure range and the current
 * exposure time, all in milliseconds. Construction passes an upcast pointer to IExposureProxy and
 * keeps the original pointer for the manual-specific calls. Dispose deletes through the manual
 * destructor and clears the shared ownership flag, so the base does not delete again. Each
 * accessor rethrows any error pending in NativeMethods.ErrorState.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

/*
* This wrapper imports C++ classes as C# classes.
*/
public class IExposureManualProxy : IExposureProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// Internal, so only code in this assembly can wrap a raw pointer and decide whether this proxy
  /// owns it.
  /// </summary>
  internal IExposureManualProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.IExposureManual_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef ToManualHandleRef(IExposureManualProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IExposureManualProxy() {
    Dispose();
  }

  /// <summary>
  /// The order matters: the flag is cleared and the manual delete runs before base.Dispose, which
  /// then finds the flag false and only resets its own handle.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeMethods.delete_IExposureManual(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(System.Object obj) {
  bool equal = false;
  if (obj is IExposureManualProxy) {
      equal = (swigCPtr.Handle == ((IExposureManualProxy)obj).swigCPtr.Handle);
  }
  return equal;
}

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The minimum and maximum are read fresh from native code on each call and are not cached here.
  /// </summary>
  public virtual double getMinExposureMilliseconds() {
    double ret = NativeMethods.IExposureManual_getMinExposureMilliseconds(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual double getMaxExposureMilliseconds() {
    double ret = NativeMethods.IExposureManual_getMaxExposureMilliseconds(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual double getMilliseconds() {
    double ret = NativeMethods.IExposureManual_getMilliseconds(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// The argument goes straight to native code. This wrapper does not compare it with
  /// getMinExposureMilliseconds or getMaxExposureMilliseconds, so an out-of-range value is caught
  /// only if a native error is pending afterwards.
  /// </summary>
  public virtual void setMilliseconds(double milliseconds) {
    NativeMethods.IExposureManual_setMilliseconds(swigCPtr, milliseconds);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
