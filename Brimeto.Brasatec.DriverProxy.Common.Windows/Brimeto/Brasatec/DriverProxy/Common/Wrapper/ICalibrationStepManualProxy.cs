/*
 * Wraps a native manual calibration step so .NET code can read which manual action it requires,
 * while inheriting every generic step operation from ICalibrationStepProxy. The constructor hands
 * the upcast pointer to the base class and keeps the pointer it was given in its own field, so
 * each class level holds its own handle. Dispose deletes through this type's native destructor
 * first, then lets the base clear its handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class ICalibrationStepManualProxy : ICalibrationStepProxy {
  /// <summary>
  /// Hides the base handle: this field holds the pointer as passed in, while the base field holds
  /// the upcast pointer.
  /// </summary>
  internal new HandleRef swigCPtr;

  public ICalibrationStepManualProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.ICalibrationStepManualProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICalibrationStepManualProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationStepManualProxy() {
    Dispose();
  }

  public override void Dispose() {
  lock(this) {
    if(swigCPtr.Handle != IntPtr.Zero) {
      if (swigCMemOwn) {
        swigCMemOwn = false;
        BrimetoBrasatecCommonPINVOKE.delete_ICalibrationStepManualProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
    // swigCMemOwn is already false at this point, so the base only zeroes its own handle and the
    // native object is deleted once.
    base.Dispose();
  }
  }

  public override bool Equals(object obj) {
    bool result = false;
    if (obj == null)
      result = false;
    else {
      ICalibrationStepManualProxy iCalibrationStepManualProxy = obj as ICalibrationStepManualProxy;
      if (iCalibrationStepManualProxy == null)
        result = false;
      else
        result = (((ICalibrationStepManualProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    }
    return result;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual ManualActionProxy getManualAction() {
    int ret = BrimetoBrasatecCommonPINVOKE.ICalibrationStepManualProxy_getManualAction(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // The native int is cast to ManualActionProxy without checking that it names a defined member.
    return (ManualActionProxy)ret;
  }

}

}
