/*
 * Wraps a native calibration step behind a handle and forwards each call to a native entry point:
 * listener registration, state and type queries, and the prepare, run, confirm, cancel and reset
 * actions. After each native call the wrapper checks the pending-exception slot and rethrows
 * anything the native side recorded, so native errors surface as .NET exceptions from the same
 * method. swigCMemOwn tracks ownership: only an owning wrapper deletes the native object, once, on
 * Dispose or finalization. Static helpers downcast a step to its automatic, manual or result form
 * as non-owning wrappers.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class ICalibrationStepProxy : IDisposable {
  /// <summary>
  /// Native pointer for this wrapper; set to IntPtr.Zero by Dispose.
  /// </summary>
  internal HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object; cleared before the delete so a second
  /// Dispose, including the finalizer's, does not delete again.
  /// </summary>
  protected bool swigCMemOwn;

  public ICalibrationStepProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Lets other wrappers pass this object to native calls; a null wrapper maps to a zero handle
  /// instead of throwing.
  /// </summary>
  public static HandleRef getCPtr(ICalibrationStepProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Runs only if Dispose was never called, because Dispose suppresses finalization.
  /// </summary>
  ~ICalibrationStepProxy() {
    Dispose();
  }

  public virtual void Dispose() {
  // Locking serializes an explicit Dispose with the finalizer or another thread, so the ownership
  // check, the delete and the handle reset happen together.
  lock(this) {
    if(swigCPtr.Handle != IntPtr.Zero) {
      if (swigCMemOwn) {
        swigCMemOwn = false;
        BrimetoBrasatecCommonPINVOKE.delete_ICalibrationStepProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
  }
  }

  /// <summary>
  /// Two wrappers are equal when they hold the same native address, so separate wrapper objects for
  /// one native step compare equal; two disposed wrappers both hold zero and also compare equal.
  /// </summary>
  public override bool Equals(object obj) {
    bool result = false;
    if (obj == null)
      result = false;
    else {
      ICalibrationStepProxy iCalibrationStepProxy = obj as ICalibrationStepProxy;
      if (iCalibrationStepProxy == null)
        result = false;
      else
        result = (((ICalibrationStepProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    }
    return result;
  }

  public override int GetHashCode() {
    // Uses the same address as Equals, so equal wrappers hash alike; the 64-bit address is
    // narrowed to int.
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The listener is passed only by its handle; this wrapper keeps no managed reference to it.
  /// </summary>
  public virtual void addCalibrationStateChangedListener(ICalibrationStateChangedListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_addCalibrationStateChangedListener(swigCPtr, ICalibrationStateChangedListenerProxy.getCPtr(listener));
    // Rethrows an exception the native call recorded; the other forwarding methods repeat this
    // check right after their native call.
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void removeCalibrationStateChangedListener(ICalibrationStateChangedListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_removeCalibrationStateChangedListener(swigCPtr, ICalibrationStateChangedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void addCalibrationProgressListener(ICalibrationProgressListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_addCalibrationProgressListener(swigCPtr, ICalibrationProgressListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void removeCalibrationProgressListener(ICalibrationProgressListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_removeCalibrationProgressListener(swigCPtr, ICalibrationProgressListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual CalibrationStateProxy getState() {
    int ret = BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_getState(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // The native int is cast to CalibrationStateProxy without range checking, so an unknown native
    // value becomes an unnamed enum value.
    return (CalibrationStateProxy)ret;
  }

  public virtual void setState(CalibrationStateProxy state) {
    // The enum travels to native code as its underlying int.
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_setState(swigCPtr, (int)state);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual CalibrationStepTypeProxy getType() {
    int ret = BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_getType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    // Same unchecked int-to-enum cast as getState.
    return (CalibrationStepTypeProxy)ret;
  }

  public virtual void runAction(ICalibrationParameterVector parameters) {
    // A null parameters vector is sent as a zero handle.
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_runAction(swigCPtr, ICalibrationParameterVector.getCPtr(parameters));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void prepare() {
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_prepare(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void reset() {
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_reset(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void confirm() {
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_confirm(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void cancel() {
    BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_cancel(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual bool isConfirmed() {
    bool ret = BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_isConfirmed(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool isCanceled() {
    bool ret = BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_isCanceled(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool isProgressUpdateSupported() {
    bool ret = BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_isProgressUpdateSupported(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  /// <summary>
  /// Returns null when the native downcast gives a zero pointer; otherwise a non-owning wrapper, so
  /// disposing it never deletes the native step.
  /// </summary>
  public static ICalibrationStepAutomaticProxy getCalibrationStepAutomatic(ICalibrationStepProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_getCalibrationStepAutomatic(ICalibrationStepProxy.getCPtr(iObj));
    // The wrapper is built before the pending-exception check, so on a native error it is simply
    // dropped and the exception thrown instead.
    ICalibrationStepAutomaticProxy ret = (cPtr == IntPtr.Zero) ? null : new ICalibrationStepAutomaticProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static ICalibrationStepManualProxy getCalibrationStepManual(ICalibrationStepProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_getCalibrationStepManual(ICalibrationStepProxy.getCPtr(iObj));
    // Same pattern as the automatic downcast: null on a zero pointer, otherwise non-owning.
    ICalibrationStepManualProxy ret = (cPtr == IntPtr.Zero) ? null : new ICalibrationStepManualProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static ICalibrationStepResultProxy getCalibrationStepResult(ICalibrationStepProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.ICalibrationStepProxy_getCalibrationStepResult(ICalibrationStepProxy.getCPtr(iObj));
    // Same pattern again: null on a zero pointer, otherwise a non-owning result-step wrapper.
    ICalibrationStepResultProxy ret = (cPtr == IntPtr.Zero) ? null : new ICalibrationStepResultProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
