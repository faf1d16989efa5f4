/*
 * Wraps a native IMU centering alignment error so managed code can read its yaw, pitch and roll.
 * The proxy keeps its own native pointer next to the upcast pointer passed to its
 * ICalibrationResultProxy base. It deletes the native object on Dispose or finalization only when
 * it owns it, and rethrows native errors after each call. The static getImuCenteringAlignmentError
 * overloads produce non-owning proxies from other proxy types.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Runtime.InteropServices;

public class IImuCenteringAlignmentErrorProxy : ICalibrationResultProxy {
  /// <summary>
  /// Native address of this object as its own type, which may differ from the upcast address held
  /// by the base; HandleRef keeps this proxy reachable for the length of each native call.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// cMemoryOwn goes to the base; the inherited swigCMemOwn flag later decides whether Dispose
  /// deletes the native object.
  /// </summary>
  public IImuCenteringAlignmentErrorProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IImuCenteringAlignmentErrorProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IImuCenteringAlignmentErrorProxy obj) {
    // A null proxy maps to a zero handle, so native code receives a null pointer instead of
    // managed code throwing.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IImuCenteringAlignmentErrorProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // Clearing the flag before the delete and zeroing the pointer after it make a second
      // Dispose, from user code or the finalizer, do nothing here, and the base then finds the
      // shared flag already false.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IImuCenteringAlignmentErrorProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    // Equality is identity of the native address, so two proxies over one native object compare
    // equal, and objects not of this type compare unequal.
    if (obj is IImuCenteringAlignmentErrorProxy)
      equal = (((IImuCenteringAlignmentErrorProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // The 64-bit address is truncated to int, so 0x1_0000_0010 hashes to 16; after Dispose the
    // handle is zero and the hash becomes 0.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getYaw() {
    double ret = BrimetoBrasatecCommonPINVOKE.IImuCenteringAlignmentErrorProxy_getYaw(swigCPtr);
    // Native failures are stored as a pending exception during the call and rethrown here, so ret
    // is returned only when the call succeeded.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual double getPitch() {
    double ret = BrimetoBrasatecCommonPINVOKE.IImuCenteringAlignmentErrorProxy_getPitch(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual double getRoll() {
    double ret = BrimetoBrasatecCommonPINVOKE.IImuCenteringAlignmentErrorProxy_getRoll(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IImuCenteringAlignmentErrorProxy getImuCenteringAlignmentError(IInstrumentErrorProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IImuCenteringAlignmentErrorProxy_getImuCenteringAlignmentError__SWIG_0(IInstrumentErrorProxy.getCPtr(iObj));
    // A zero native result yields null; any other address is wrapped without ownership, so
    // disposing the returned proxy never deletes the native object.
    IImuCenteringAlignmentErrorProxy ret = (cPtr == IntPtr.Zero) ? null : new IImuCenteringAlignmentErrorProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IImuCenteringAlignmentErrorProxy getImuCenteringAlignmentError(ICalibrationResultProxy iObj) {
    // Same lookup starting from a calibration result proxy, with the same null and ownership
    // rules.
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IImuCenteringAlignmentErrorProxy_getImuCenteringAlignmentError__SWIG_1(ICalibrationResultProxy.getCPtr(iObj));
    IImuCenteringAlignmentErrorProxy ret = (cPtr == IntPtr.Zero) ? null : new IImuCenteringAlignmentErrorProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }
}

}
