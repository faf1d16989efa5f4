/*
 * Wraps a native angle measurement parameter so managed code can read and replace its spherical
 * angles. The wrapper holds a pointer to the native object and passes it on every native call.
 * After each call it throws, in managed code, any exception the native side left pending. Dispose
 * frees the native object only when this wrapper owns it.
 */
using global::System;
using global::System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class IMeasurementParameterAngleProxy : global::Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper.IMeasurementParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base class is given the pointer converted to the native base type, and this class keeps
  /// the derived pointer; Dispose releases both. HandleRef with this keeps the wrapper from being
  /// collected while a native call is still using the pointer.
  /// </summary>
  internal IMeasurementParameterAngleProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterAngleProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IMeasurementParameterAngleProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IMeasurementParameterAngleProxy() {
    Dispose();
  }

  public override void Dispose() {
   // The owner flag is cleared before the delete call, so a later Dispose from the finalizer finds
   // no ownership and the native object is not deleted twice. The handle is then zeroed and the
   // base releases its own pointer.
   lock(this) {
    if (swigCPtr.Handle != IntPtr.Zero) {
      if (swigCMemOwn) {
        swigCMemOwn = false;
        global::TotalStationCalibration.NativeBindings.CSharp_delete_IMeasurementParameterAngleProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
    }
    GC.SuppressFinalize(this);
    base.Dispose();
   }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if (obj is IMeasurementParameterAngleProxy) {
          equal = (((IMeasurementParameterAngleProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
      }
      return equal;
  }

  public override int GetHashCode() {
    // Equal wrappers share a pointer and so share a hash. The long is cut to its low 32 bits in
    // the default unchecked context, e.g. 0x100000010 gives 16.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy getAngles() {
    // The returned angles wrapper owns its native object, so the caller disposes it or leaves it
    // to its finalizer. It is built before the exception check, so when an exception is pending
    // the wrapper is left to be finalized.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy ret = new Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy(global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterAngleProxy_getAngles(swigCPtr), true);
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setAngles(Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy angles) {
    global::TotalStationCalibration.NativeBindings.CSharp_IMeasurementParameterAngleProxy_setAngles(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy.getCPtr(angles));
    if (global::TotalStationCalibration.NativeBindings.PendingException.HasPendingException) throw global::TotalStationCalibration.NativeBindings.PendingException.TakePendingException();
  }

}

}
