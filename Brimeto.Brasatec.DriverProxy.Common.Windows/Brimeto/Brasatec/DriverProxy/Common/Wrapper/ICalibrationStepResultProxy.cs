/*
 * Wraps a native calibration step that carries results, adding lookups by
 * CalibrationResultTypeProxy on top of the inherited step operations. Like the manual step
 * wrapper, it keeps its own pointer while the base class holds the upcast one. Dispose deletes
 * through this type's native destructor before the base clears its handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class ICalibrationStepResultProxy : ICalibrationStepProxy {
  /// <summary>
  /// Hides the base handle; this class's native calls, Equals and GetHashCode all use this pointer,
  /// not the upcast one.
  /// </summary>
  internal new HandleRef swigCPtr;

  public ICalibrationStepResultProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.ICalibrationStepResultProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICalibrationStepResultProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationStepResultProxy() {
    Dispose();
  }

  public override void Dispose() {
  lock(this) {
    if(swigCPtr.Handle != IntPtr.Zero) {
      if (swigCMemOwn) {
        swigCMemOwn = false;
        BrimetoBrasatecCommonPINVOKE.delete_ICalibrationStepResultProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
    // swigCMemOwn is already false here, so the base does not delete the object a second time.
    base.Dispose();
  }
  }

  public override bool Equals(object obj) {
    bool result = false;
    if (obj == null)
      result = false;
    else {
      ICalibrationStepResultProxy iCalibrationStepResultProxy = obj as ICalibrationStepResultProxy;
      if (iCalibrationStepResultProxy == null)
        result = false;
      else
        result = (((ICalibrationStepResultProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    }
    return result;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual bool hasCalibrationResult(CalibrationResultTypeProxy type) {
    // The result type is passed as its int value, and the answer can be checked before calling
    // getCalibrationResult.
    bool ret = BrimetoBrasatecCommonPINVOKE.ICalibrationStepResultProxy_hasCalibrationResult(swigCPtr, (int)type);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual ICalibrationResultProxy getCalibrationResult(CalibrationResultTypeProxy type) {
    // Wrapped with ownership false, so disposing the returned result never deletes the native
    // result.
    ICalibrationResultProxy ret = new ICalibrationResultProxy(BrimetoBrasatecCommonPINVOKE.ICalibrationStepResultProxy_getCalibrationResult(swigCPtr, (int)type), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual ICalibrationResultVector getCalibrationResults() {
    // The vector wrapper owns its native object, so its Dispose or finalizer deletes it; the
    // caller decides when to dispose it.
    ICalibrationResultVector ret = new ICalibrationResultVector(BrimetoBrasatecCommonPINVOKE.ICalibrationStepResultProxy_getCalibrationResults(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
