/*
 * Wraps a native camera calibration reset object that is also handled through the calibration
 * container base class. The static getter converts an existing container into this view by a
 * native lookup and returns a wrapper that does not own the native object. Disposing a wrapper
 * deletes only what it owns and then lets the base release its own handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper;



using System;

using System.Runtime.InteropServices;

using CameraFeatures;


public class ICameraCalibrationResetProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy {
  private HandleRef swigCPtr;

  internal ICameraCalibrationResetProxy(nint cPtr, bool cMemoryOwn) : base(NativeMethods.ICameraCalibrationResetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(ICameraCalibrationResetProxy obj) {
    return (obj == null) ? new HandleRef(null, System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICameraCalibrationResetProxy() {
    this.Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_ICameraCalibrationResetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, System.IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj)
  {
    if (obj == null || !(obj is ICameraCalibrationResetProxy))
      return false;
    return ((ICameraCalibrationResetProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
    // The 64-bit address is truncated to int, so different objects can share a hash code; equal
    // wrappers always produce the same one.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public static ICameraCalibrationResetProxy getCameraCalibrationReset(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy iObj) {
    IntPtr cPtr = NativeMethods.ICameraCalibrationResetProxy_getCameraCalibrationReset(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy.getCPtr(iObj));
    // The false argument means the wrapper does not own the native object; a zero pointer becomes
    // null before the error check.
    ICameraCalibrationResetProxy ret = (cPtr == IntPtr.Zero) ? null : new ICameraCalibrationResetProxy(cPtr, false);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}
