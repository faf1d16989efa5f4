/*
 * Wraps a native calibration-results event so managed code can query its results and read or set
 * its cancel flag. Every call passes the stored handle to a BrimetoBrasatecCommonPINVOKE function
 * and then rethrows any exception the native side left pending. Dispose, which the finalizer also
 * runs, frees the native object only when this wrapper owns it.
 */
#pragma warning disable 1591

using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class CalibrationResultsEventProxy : IDisposable {
  private HandleRef swig_ptr;
  /// <summary>
  /// Ownership flag: true means Dispose must delete the native object.
  /// </summary>
  protected bool swigCMemOwn;

  public CalibrationResultsEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swig_ptr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(CalibrationResultsEventProxy obj) {
    // A null wrapper becomes a zero handle, which native calls receive as a null pointer.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swig_ptr;
  }

  ~CalibrationResultsEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
      lock(this) {
        if(swig_ptr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            // The flag is cleared before the delete, so a repeated Dispose, or the finalizer after
            // an explicit Dispose, cannot free the object twice.
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_CalibrationResultsEventProxy(swig_ptr);
          }
          swig_ptr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
  }

	public override bool Equals(Object obj) {
		bool equal = false;
		if (obj is CalibrationResultsEventProxy)
	        equal = (((CalibrationResultsEventProxy)obj).swig_ptr.Handle == this.swig_ptr.Handle);
	    return equal;
	}
	
	public override int GetHashCode() {
	    return (int)this.swig_ptr.Handle.ToInt64();
	}
public CalibrationResultsEventProxy(ICalibrationResultVector results) : this(BrimetoBrasatecCommonPINVOKE.new_CalibrationResultsEventProxy(ICalibrationResultVector.getCPtr(results)), true) {
  // The native call reports failure through the pending-exception slot, and checking it right
  // after the call turns that failure into a managed exception.
  if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
}

  public bool getCancel() {
    bool ret = BrimetoBrasatecCommonPINVOKE.CalibrationResultsEventProxy_getCancel(swig_ptr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public void setCancel(bool cancel) {
    BrimetoBrasatecCommonPINVOKE.CalibrationResultsEventProxy_setCancel(swig_ptr, cancel);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public bool hasCalibrationResult(CalibrationResultTypeProxy type) {
    bool ret = BrimetoBrasatecCommonPINVOKE.CalibrationResultsEventProxy_hasCalibrationResult(swig_ptr, (int)type);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public ICalibrationResultProxy getCalibrationResult(CalibrationResultTypeProxy type) {
    // The wrapper is created with false, so it never deletes the native result when it is disposed
    // or finalized.
    ICalibrationResultProxy ret = new ICalibrationResultProxy(BrimetoBrasatecCommonPINVOKE.CalibrationResultsEventProxy_getCalibrationResult(swig_ptr, (int)type), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
