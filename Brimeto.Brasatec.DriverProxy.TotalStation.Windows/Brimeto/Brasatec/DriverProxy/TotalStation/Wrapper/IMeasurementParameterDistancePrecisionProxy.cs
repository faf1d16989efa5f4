/*
 * Exposes a native distance-precision parameter: a standard deviation that can be read or written,
 * plus lower and upper limits reported by the native side. Each call forwards the held native
 * pointer and rethrows, as a managed exception, any failure the native layer recorded. The native
 * object is deleted in Dispose or the finalizer only if this wrapper was created as its owner.
 */
using global::System;
using global::System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class IMeasurementParameterDistancePrecisionProxy : global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IMeasurementParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base is given the upcast pointer, so calls made through the base reach the same native
  /// object through the base type's view.
  /// </summary>
  internal IMeasurementParameterDistancePrecisionProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterDistancePrecisionProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IMeasurementParameterDistancePrecisionProxy obj) {
    // A null wrapper maps to a zero handle, so native code receives a null pointer instead of the
    // call failing here.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IMeasurementParameterDistancePrecisionProxy() {
    Dispose();
  }

  public override void Dispose() {
   lock(this) {
    // A disposed wrapper has a zero handle and skips the delete. A non-owning wrapper only forgets
    // the pointer and leaves the native object to its owner.
    if (swigCPtr.Handle != IntPtr.Zero) {
      if (swigCMemOwn) {
        swigCMemOwn = false;
        global::TotalStationCalibration.NativeBindings.CSharp_delete_IMeasurementParameterDistancePrecisionProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
    base.Dispose();
   }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if (obj is IMeasurementParameterDistancePrecisionProxy) {
          // Compares native pointer identity, not the stored values. Two wrappers for one native
          // object are equal, and two disposed wrappers, both zeroed, are equal too.
          equal = (((IMeasurementParameterDistancePrecisionProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
      }
      return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void setStandardDeviation(double standardDeviation) {
    // Nothing here checks the value against the min and max limits. Any such check and its failure
    // surface only through the pending-exception test that follows.
    global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterDistancePrecisionProxy_setStandardDeviation(swigCPtr, standardDeviation);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public virtual double getStandardDeviation() {
    double ret = global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterDistancePrecisionProxy_getStandardDeviation(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getStandardDeviationMinLimit() {
    // Limits are fetched from the native object on every call and are not cached in the wrapper.
    double ret = global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterDistancePrecisionProxy_getStandardDeviationMinLimit(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getStandardDeviationMaxLimit() {
    double ret = global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterDistancePrecisionProxy_getStandardDeviationMaxLimit(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
