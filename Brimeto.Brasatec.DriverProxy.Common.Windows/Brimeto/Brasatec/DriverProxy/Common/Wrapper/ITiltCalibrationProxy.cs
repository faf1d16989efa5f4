/*
 * Wraps a native tilt-calibration object for managed callers, passing a stored native pointer to
 * BrimetoBrasatecCommonPINVOKE entry points. The constructor gives the base class a converted
 * pointer and keeps the original here. Dispose deletes the native object only when this wrapper
 * owns it, then chains to the base cleanup. getTiltCalibration turns a container wrapper into a
 * non-owning tilt wrapper, or null when the native side returns a zero pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class ITiltCalibrationProxy : ICalibrationContainerProxy {
  private HandleRef swigCPtr;

  public ITiltCalibrationProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.ITiltCalibrationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public new static HandleRef getCPtr(ITiltCalibrationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITiltCalibrationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ITiltCalibrationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (ReferenceEquals(this, obj))
      equal = true;
    else if (obj is ITiltCalibrationProxy) {
      IntPtr otherPtr=(obj as ITiltCalibrationProxy).swigCPtr.Handle;
      equal = (otherPtr.ToInt64()==swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public static ITiltCalibrationProxy getTiltCalibration(ICalibrationContainerProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.ITiltCalibrationProxy_getTiltCalibration(ICalibrationContainerProxy.getCPtr(iObj));
    // With cMemoryOwn false, disposing the result only clears its handle and never deletes the
    // native object; the pending-exception check runs after wrapping, so a native error still
    // throws.
    ITiltCalibrationProxy ret = (cPtr == IntPtr.Zero) ? null : new ITiltCalibrationProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
