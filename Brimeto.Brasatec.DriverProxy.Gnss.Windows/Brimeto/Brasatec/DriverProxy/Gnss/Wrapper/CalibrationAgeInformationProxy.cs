/*
 * Wraps a native record that holds a last calibration value and a calibration age limit. The
 * record is built from those two numbers or copied from another record, and both values are read
 * back through two getters. Equality and hashing use the native pointer, and the native record is
 * deleted on Dispose or finalization only when this wrapper owns it. A pending native error after
 * any call is rethrown as a managed exception.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using global::System;
using global::System.Runtime.InteropServices;
using global::App.Gnss;

public class CalibrationAgeInformationProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal CalibrationAgeInformationProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(CalibrationAgeInformationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~CalibrationAgeInformationProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_CalibrationAgeInformation(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is CalibrationAgeInformationProxy) {
      // Equality is by native identity, not by field values, so two separate records with the same
      // values compare unequal.
      equal = (((CalibrationAgeInformationProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public CalibrationAgeInformationProxy(long lastCalibration, int calibrationAgeLimit) : this(NativeBindings.new_CalibrationAgeInformation(lastCalibration, calibrationAgeLimit), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Passing null sends a zero handle to the native copy constructor.
  /// </summary>
  public CalibrationAgeInformationProxy(CalibrationAgeInformationProxy src) : this(NativeBindings.new_CalibrationAgeInformation__SWIG_1(CalibrationAgeInformationProxy.GetHandleRef(src)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public long getLastCalibration() {
    // Each getter reads its value from the native object on every call, and nothing is cached on
    // the managed side.
    long ret = NativeBindings.CalibrationAgeInformation_getLastCalibration(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public int getCalibrationAgeLimit() {
    int ret = NativeBindings.CalibrationAgeInformation_getCalibrationAgeLimit(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
