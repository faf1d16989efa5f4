/*
 * Wraps a native distance parameter that holds a slope distance and a tolerance, both doubles with
 * separate get and set calls. Every accessor passes the stored native pointer, then checks for a
 * native exception left pending and throws it before returning. Disposal first releases this
 * class's pointer, deleting the native object only if owned, and then lets the base release its
 * upcast pointer.
 */
using global::System;
using global::System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class IMeasurementParameterDistanceProxy : global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IMeasurementParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// cMemoryOwn true means this wrapper deletes the native object on Dispose. False means another
  /// owner frees it, and calls made after that would use a pointer to freed memory.
  /// </summary>
  internal IMeasurementParameterDistanceProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterDistanceProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IMeasurementParameterDistanceProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IMeasurementParameterDistanceProxy() {
    // Runs only if Dispose was never called, because Dispose suppresses finalization; it then
    // frees an owned native object on the finalizer thread.
    Dispose();
  }

  public override void Dispose() {
   // Locking on this keeps two Dispose calls on the same wrapper from overlapping, so the owner
   // flag is tested and cleared once.
   lock(this) {
    if (swigCPtr.Handle != IntPtr.Zero) {
      if (swigCMemOwn) {
        swigCMemOwn = false;
        global::TotalStationCalibration.NativeBindings.CSharp_delete_IMeasurementParameterDistanceProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
    base.Dispose();
   }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if (obj is IMeasurementParameterDistanceProxy) {
          equal = (((IMeasurementParameterDistanceProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
      }
      return equal;
  }

  public override int GetHashCode() {
    // Matches Equals, because equal handles give equal hashes. Distinct pointers that share their
    // low 32 bits collide.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void setSlopeDistance(double slopeDistance) {
    // The setter returns nothing, so a native error shows up only as the exception thrown by the
    // next line.
    global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterDistanceProxy_setSlopeDistance(swigCPtr, slopeDistance);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public virtual double getSlopeDistance() {
    double ret = global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterDistanceProxy_getSlopeDistance(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setTolerance(double tolerance) {
    global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterDistanceProxy_setTolerance(swigCPtr, tolerance);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public virtual double getTolerance() {
    double ret = global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterDistanceProxy_getTolerance(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
