/*
 * Wraps a native calibration requirement object and reports its requirement type. A wrapper is
 * built from a native pointer and an ownership flag. Dispose, called directly or by the finalizer,
 * deletes the native object only when owned, then zeroes the pointer. Equality and hash code come
 * from the native address.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class ICalibrationRequirementProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ICalibrationRequirementProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICalibrationRequirementProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationRequirementProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Cleared before the delete so a repeated Dispose cannot delete the object twice.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ICalibrationRequirementProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(Object obj) {
	ICalibrationRequirementProxy other = obj as ICalibrationRequirementProxy;
	if (other == null)
		return false;
	return swigCPtr.Handle == other.swigCPtr.Handle;
  }

  public override int GetHashCode() {
	// The cast keeps the low 32 bits of the address in an unchecked context; equal wrappers still
	// hash alike.
	return (int) swigCPtr.Handle.ToInt64();
  }

  public virtual CalibrationRequirementTypeProxy getType() {
    int ret = BrimetoBrasatecCommonPINVOKE.ICalibrationRequirementProxy_getType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // A plain cast from int, so a native value not defined in CalibrationRequirementTypeProxy
    // passes through as a bare number.
    return (CalibrationRequirementTypeProxy)ret;
  }

}

}
