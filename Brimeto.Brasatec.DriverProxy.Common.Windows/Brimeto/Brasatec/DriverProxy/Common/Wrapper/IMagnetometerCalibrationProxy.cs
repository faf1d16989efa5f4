/*
 * Converts a calibration container proxy into a magnetometer calibration proxy that wraps the same
 * native object. The constructor gives the base the upcast pointer and keeps cPtr for its own
 * handle. Dispose releases its own handle first and then lets base.Dispose release the base
 * handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Runtime.InteropServices;

public class IMagnetometerCalibrationProxy : ICalibrationContainerProxy {
  private HandleRef swigCPtr;

  public IMagnetometerCalibrationProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IMagnetometerCalibrationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    // The two handles may hold different addresses, because the base one comes from the upcast
    // call.
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IMagnetometerCalibrationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IMagnetometerCalibrationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
	if (swigCMemOwn) {
	  // Setting the inherited flag to false before deleting makes the base Dispose skip its own
	  // delete, so the native object is freed once.
	  swigCMemOwn = false;
	  BrimetoBrasatecCommonPINVOKE.delete_IMagnetometerCalibrationProxy(swigCPtr);
	}
	swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Finalization is suppressed here, and base.Dispose then suppresses it again for the same
      // object, which does no harm.
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IMagnetometerCalibrationProxy)
      equal = (((IMagnetometerCalibrationProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public static IMagnetometerCalibrationProxy getMagnetometerCalibration(ICalibrationContainerProxy iObj) {
    // A null container is passed to native code as a zero pointer.
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IMagnetometerCalibrationProxy_getMagnetometerCalibration(ICalibrationContainerProxy.getCPtr(iObj));
    // A zero pointer returns null. Any other pointer is wrapped without ownership, so the
    // container stays responsible for the native object.
    IMagnetometerCalibrationProxy ret = (cPtr == IntPtr.Zero) ? null : new IMagnetometerCalibrationProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
