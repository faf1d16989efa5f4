/*
 * Wraps a native EDM timeout parameter: an integer timeout that can be read and written, plus
 * integer minimum and maximum limits read from the native object. Calls go straight through the
 * held native pointer, and each is followed by a check that rethrows any exception the native side
 * recorded. The wrapper keeps no copy of the limits or the value, so a caller that wants to stay
 * in range reads both limits before calling the setter.
 */
using global::System;
using global::System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class IMeasurementParameterEdmTimeoutProxy : global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IMeasurementParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// One native object has two handles: the derived pointer kept here and the upcast one held by
  /// the base. Dispose clears both.
  /// </summary>
  internal IMeasurementParameterEdmTimeoutProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterEdmTimeoutProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IMeasurementParameterEdmTimeoutProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IMeasurementParameterEdmTimeoutProxy() {
    Dispose();
  }

  public override void Dispose() {
   lock(this) {
    if (swigCPtr.Handle != IntPtr.Zero) {
      // Clearing the owned flag before deleting means a second Dispose, for example from the
      // finalizer after an explicit call, finds nothing to free.
      if (swigCMemOwn) {
        swigCMemOwn = false;
        global::TotalStationCalibration.NativeBindings.CSharp_delete_IMeasurementParameterEdmTimeoutProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
    base.Dispose();
   }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if (obj is IMeasurementParameterEdmTimeoutProxy) {
          // The is test also accepts subclasses, so a derived wrapper around the same pointer
          // counts as equal.
          equal = (((IMeasurementParameterEdmTimeoutProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
      }
      return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void setEdmTimeout(int edmTimeout) {
    // Whether a value below getEdmTimeoutMinLimit or above getEdmTimeoutMaxLimit is rejected is
    // decided natively. A rejection appears only as the exception thrown after the call.
    global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterEdmTimeoutProxy_setEdmTimeout(swigCPtr, edmTimeout);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

  public virtual int getEdmTimeout() {
    int ret = global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterEdmTimeoutProxy_getEdmTimeout(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getEdmTimeoutMinLimit() {
    int ret = global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterEdmTimeoutProxy_getEdmTimeoutMinLimit(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getEdmTimeoutMaxLimit() {
    int ret = global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterEdmTimeoutProxy_getEdmTimeoutMaxLimit(swigCPtr);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
