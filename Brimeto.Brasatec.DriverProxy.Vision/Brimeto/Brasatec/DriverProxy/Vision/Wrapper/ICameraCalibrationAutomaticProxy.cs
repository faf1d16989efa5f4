/*
 * Wraps a native automatic camera calibration object that is also treated as the calibration
 * container held by its base class. The static getter asks native code for this view of an
 * existing container and wraps the result without taking ownership, so disposing that wrapper
 * leaves the native object alive.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper;



using System;

using System.Runtime.InteropServices;

using CameraFeatures;


public class ICameraCalibrationAutomaticProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer after the native upcast, while this class keeps the original
  /// pointer for its own native calls.
  /// </summary>
  internal ICameraCalibrationAutomaticProxy(nint cPtr, bool cMemoryOwn) : base(NativeMethods.ICameraCalibrationAutomaticProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(ICameraCalibrationAutomaticProxy obj) {
    return (obj == null) ? new HandleRef(null, System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICameraCalibrationAutomaticProxy() {
    this.Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != System.IntPtr.Zero) {
        // swigCMemOwn is the inherited flag. It is cleared here before the native delete and
        // before base.Dispose runs.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_ICameraCalibrationAutomaticProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, System.IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj)
  {
    if (obj == null || !(obj is ICameraCalibrationAutomaticProxy))
      return false;
    // Two wrappers are equal when they hold the same native address, even if they are separate
    // .NET objects.
    return ((ICameraCalibrationAutomaticProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public static ICameraCalibrationAutomaticProxy getCameraCalibrationAutomatic(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy iObj) {
    IntPtr cPtr = NativeMethods.ICameraCalibrationAutomaticProxy_getCameraCalibrationAutomatic(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy.getCPtr(iObj));
    // A zero result becomes null, and the pointer is wrapped before the pending error is checked.
    ICameraCalibrationAutomaticProxy ret = (cPtr == IntPtr.Zero) ? null : new ICameraCalibrationAutomaticProxy(cPtr, false);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}
