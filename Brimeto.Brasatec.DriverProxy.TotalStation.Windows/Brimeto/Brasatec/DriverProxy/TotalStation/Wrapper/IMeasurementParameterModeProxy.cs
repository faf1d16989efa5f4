/*
 * Wraps a native measurement-mode parameter so managed code can list the modes the native side
 * supports, test a single mode, and read or change the current mode. Modes cross the boundary as
 * ints: the enum is cast to int going in, and the returned int is cast back to the enum coming
 * out. Each native call is followed by a pending-exception check, and the native object is deleted
 * on Dispose only when this wrapper owns it.
 */
using global::System;
using global::System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class IMeasurementParameterModeProxy : global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IMeasurementParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the upcast pointer, and this class keeps the derived one for its own native
  /// calls.
  /// </summary>
  internal IMeasurementParameterModeProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterModeProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IMeasurementParameterModeProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IMeasurementParameterModeProxy() {
    Dispose();
  }

  public override void Dispose() {
   lock(this) {
    if (swigCPtr.Handle != IntPtr.Zero) {
      if (swigCMemOwn) {
        swigCMemOwn = false;
        global::TotalStationCalibration.NativeBindings.CSharp_delete_IMeasurementParameterModeProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
    base.Dispose();
   }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if (obj is IMeasurementParameterModeProxy) {
          // Equality is by native pointer, so it says nothing about whether two parameters hold
          // the same mode.
          equal = (((IMeasurementParameterModeProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
      }
      return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual MeasurementModeVector listSupportedMeasurementModes() {
    // The vector wraps a native list returned with ownership, so the caller disposes it. It is
    // built before the exception check.
    MeasurementModeVector ret = new MeasurementModeVector(global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterModeProxy_listSupportedMeasurementModes(swigCPtr), true);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isMeasurementModeSupported(MeasurementModeProxy measurementMode) {
    // Useful as a check before setMode. The enum is passed as its underlying int, e.g. a member
    // with value 2 crosses as 2.
    bool ret = global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterModeProxy_isMeasurementModeSupported(swigCPtr, (int)measurementMode);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual MeasurementModeProxy getMode() {
    int ret = global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterModeProxy_getMode(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    // The cast does not validate: an int with no matching enum member still comes back as a
    // MeasurementModeProxy holding that number.
    return (MeasurementModeProxy)ret;
  }

  public virtual void setMode(MeasurementModeProxy measurementMode) {
    // Nothing here calls isMeasurementModeSupported first, so an unsupported mode is caught only
    // if the native side records an exception.
    global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterModeProxy_setMode(swigCPtr, (int)measurementMode);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

}

}
