/*
 * Wraps a native event that reports a change of calibration step; it is built from an
 * ICalibrationStepProxy and exposes that step again through getStep. The constructor that takes a
 * step creates an owned native event, so Dispose deletes it. Dispose then clears the handle and
 * suppresses finalization, which makes later Dispose calls harmless.
 */
#pragma warning disable 1591

using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class CalibrationStepChangedEventProxy : IDisposable {
  private HandleRef swig_ptr;
  protected bool swigCMemOwn;

  public CalibrationStepChangedEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swig_ptr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(CalibrationStepChangedEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swig_ptr;
  }

  ~CalibrationStepChangedEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
      lock(this) {
        if(swig_ptr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_CalibrationStepChangedEventProxy(swig_ptr);
          }
          swig_ptr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
  }

	/// <summary>
	/// Two wrappers are equal when they hold the same native address, even if only one of them owns
	/// it.
	/// </summary>
	public override bool Equals(Object obj) {
		bool equal = false;
		if (obj is CalibrationStepChangedEventProxy)
	        equal = (((CalibrationStepChangedEventProxy)obj).swig_ptr.Handle == this.swig_ptr.Handle);
	    return equal;
	}
	
	public override int GetHashCode() {
	    return (int)this.swig_ptr.Handle.ToInt64();
	}
/// <summary>
/// A null step is sent as a zero pointer, because getCPtr maps null to IntPtr.Zero.
/// </summary>
public CalibrationStepChangedEventProxy(ICalibrationStepProxy step) : this(BrimetoBrasatecCommonPINVOKE.new_CalibrationStepChangedEventProxy(ICalibrationStepProxy.getCPtr(step)), true) {
  if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
}

  public ICalibrationStepProxy getStep() {
    // The new wrapper is marked as not owning, so disposing the returned step never deletes the
    // native step object.
    ICalibrationStepProxy ret = new ICalibrationStepProxy(BrimetoBrasatecCommonPINVOKE.CalibrationStepChangedEventProxy_getStep(swig_ptr), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
