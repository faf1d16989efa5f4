/*
 * Wraps a native event that carries a single CalibrationTypeProxy value, which crosses to native
 * code as an int and is cast back on read. The constructor that takes a value owns its native
 * event, and Dispose frees that event only once.
 */
#pragma warning disable 1591

using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class CalibrationTypeEventProxy : IDisposable {
  private HandleRef swig_ptr;
  protected bool swigCMemOwn;

  public CalibrationTypeEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swig_ptr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(CalibrationTypeEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swig_ptr;
  }

  ~CalibrationTypeEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
      lock(this) {
        if(swig_ptr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            BrimetoBrasatecCommonPINVOKE.delete_CalibrationTypeEventProxy(swig_ptr);
          }
          swig_ptr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
      }
  }

	/// <summary>
	/// Equality compares native addresses only. After Dispose both handles are zero, so any two
	/// disposed wrappers of this type compare equal.
	/// </summary>
	public override bool Equals(Object obj) {
		bool equal = false;
		if (obj is CalibrationTypeEventProxy)
	        equal = (((CalibrationTypeEventProxy)obj).swig_ptr.Handle == this.swig_ptr.Handle);
	    return equal;
	}
	
	public override int GetHashCode() {
	    return (int)this.swig_ptr.Handle.ToInt64();
	}
public CalibrationTypeEventProxy(CalibrationTypeProxy calibrationType) : this(BrimetoBrasatecCommonPINVOKE.new_CalibrationTypeEventProxy((int)calibrationType), true) {
  if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
}

  public CalibrationTypeProxy getCalibrationType() {
    // The int from native code is cast back without a range check, so a value outside the enum
    // yields an enum value with no named member.
    CalibrationTypeProxy ret = (CalibrationTypeProxy)BrimetoBrasatecCommonPINVOKE.CalibrationTypeEventProxy_getCalibrationType(swig_ptr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
