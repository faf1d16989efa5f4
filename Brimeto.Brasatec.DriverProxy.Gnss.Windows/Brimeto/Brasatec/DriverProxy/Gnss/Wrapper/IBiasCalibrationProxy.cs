/*
 * Wraps a native bias calibration, stacked on ICalibrationContainerProxy from the common wrapper
 * namespace. getBiasCalibration converts a calibration container on the native side into this
 * type. It returns a non-owning wrapper, or null when the native conversion yields no pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IBiasCalibrationProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy {
  private HandleRef swigCPtr;

  internal IBiasCalibrationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IBiasCalibrationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IBiasCalibrationProxy obj) {
    // Casting to object makes the null test a plain reference comparison that no overloaded ==
    // operator can change.
    return ((object)obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBiasCalibrationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IBiasCalibrationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBiasCalibrationProxy) {
      equal = (((IBiasCalibrationProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public static IBiasCalibrationProxy getBiasCalibration(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy iObj) {
    IntPtr cPtr = NativeBindings.IBiasCalibrationProxy_getBiasCalibration(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationContainerProxy.getCPtr(iObj));
    // false means that disposing or finalizing the result never deletes the native calibration.
    IBiasCalibrationProxy ret = (cPtr == IntPtr.Zero) ? null : new IBiasCalibrationProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
