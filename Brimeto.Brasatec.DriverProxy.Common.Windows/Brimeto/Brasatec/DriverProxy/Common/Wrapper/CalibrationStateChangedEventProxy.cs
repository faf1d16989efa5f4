/*
 * Wraps a native calibration-state-changed event that carries one CalibrationStateProxy value,
 * passed to and from native code as an int. Constructing from a state creates a new native event
 * that this wrapper owns. The pointer constructor wraps an existing event with ownership chosen by
 * the caller, and Dispose frees the event only when it is owned.
 */
#pragma warning disable 1591

using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class CalibrationStateChangedEventProxy : IDisposable {
  private HandleRef swig_ptr;
  protected bool swigCMemOwn;

  public CalibrationStateChangedEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swig_ptr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(CalibrationStateChangedEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swig_ptr;
  }

  ~CalibrationStateChangedEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
      lock(this) {
        if(swig_ptr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_CalibrationStateChangedEventProxy(swig_ptr);
          }
          // Zeroing the handle makes later Dispose calls skip the delete.
          swig_ptr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
  }

	public override bool Equals(Object obj) {
		bool equal = false;
		if (obj is CalibrationStateChangedEventProxy)
	        equal = (((CalibrationStateChangedEventProxy)obj).swig_ptr.Handle == this.swig_ptr.Handle);
	    return equal;
	}
	
	public override int GetHashCode() {
	    // The hash comes from the handle, so equal handles give equal hashes, as Equals requires.
	    // In the default unchecked context the cast keeps only the low 32 bits, so a handle of
	    // 0x100000010 hashes to 16.
	    return (int)this.swig_ptr.Handle.ToInt64();
	}
public CalibrationStateChangedEventProxy(CalibrationStateProxy state) : this(BrimetoBrasatecCommonPINVOKE.new_CalibrationStateChangedEventProxy((int)state), true) {
  if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
}

  public CalibrationStateProxy getState() {
    CalibrationStateProxy ret = (CalibrationStateProxy)BrimetoBrasatecCommonPINVOKE.CalibrationStateChangedEventProxy_getState(swig_ptr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
