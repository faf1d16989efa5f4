/*
 * Wraps a native point-list parameter so managed code can read and replace a list of spherical 3D
 * points. Both accessors forward the stored native pointer and then turn any pending native
 * exception into a managed throw. The native object is deleted on Dispose or finalization only
 * when this wrapper owns it, and the handle is zero after that.
 */
using global::System;
using global::System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class IMeasurementParameterPointListProxy : global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IMeasurementParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base is built from the upcast pointer before this body stores the derived one.
  /// </summary>
  internal IMeasurementParameterPointListProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterPointListProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IMeasurementParameterPointListProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IMeasurementParameterPointListProxy() {
    Dispose();
  }

  public override void Dispose() {
   lock(this) {
    // A zero handle means the wrapper is already disposed, so a repeated call only suppresses
    // finalization and calls the base again.
    if (swigCPtr.Handle != IntPtr.Zero) {
      if (swigCMemOwn) {
        swigCMemOwn = false;
        global::TotalStationCalibration.NativeBindings.CSharp_delete_IMeasurementParameterPointListProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
    base.Dispose();
   }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if (obj is IMeasurementParameterPointListProxy) {
          equal = (((IMeasurementParameterPointListProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
      }
      return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual Spherical3DPointVector getPointList() {
    // The returned vector owns its native list and frees it when disposed.
    Spherical3DPointVector ret = new Spherical3DPointVector(global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterPointListProxy_getPointList(swigCPtr), true);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setPointList(Spherical3DPointVector pointList) {
    // The list is handed over as a native pointer obtained through GetCPointer.
    global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterPointListProxy_setPointList(swigCPtr, Spherical3DPointVector.GetCPointer(pointList));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

}

}
