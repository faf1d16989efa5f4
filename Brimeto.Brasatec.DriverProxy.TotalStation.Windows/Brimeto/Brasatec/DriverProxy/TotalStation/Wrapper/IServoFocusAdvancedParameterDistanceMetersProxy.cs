/*
 * Wraps a native servo-focus advanced parameter that holds a distance in meters, on top of
 * IServoFocusAdvancedParameterProxy. The getter and setter forward to native code through this
 * class's own pointer and rethrow any exception the native side queued. The constructor passes an
 * upcast pointer to the base, and Dispose releases this level before calling base.Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IServoFocusAdvancedParameterDistanceMetersProxy : IServoFocusAdvancedParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the upcast pointer, and ownership is recorded in the base's flag.
  /// </summary>
  internal IServoFocusAdvancedParameterDistanceMetersProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IServoFocusAdvancedParameterDistanceMetersProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IServoFocusAdvancedParameterDistanceMetersProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IServoFocusAdvancedParameterDistanceMetersProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // A zero handle means this level is already released, so repeated Dispose calls skip the
      // native delete.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IServoFocusAdvancedParameterDistanceMetersProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      // Runs after this level is cleared, so the derived object is deleted before the base does
      // its own cleanup.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    IServoFocusAdvancedParameterDistanceMetersProxy other = obj as IServoFocusAdvancedParameterDistanceMetersProxy;
    if (other == null)
      return false;
    return swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Reads the value from the native object each time; nothing is cached in this wrapper.
  /// </summary>
  public virtual double getDistanceMeters() {
    double ret = NativeBindings.CSharp_IServoFocusAdvancedParameterDistanceMetersProxy_getDistanceMeters(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setDistanceMeters(double distanceMeters) {
    // The value is passed through unchanged; this wrapper applies no range check, so any check can
    // only happen on the native side.
    NativeBindings.CSharp_IServoFocusAdvancedParameterDistanceMetersProxy_setDistanceMeters(swigCPtr, distanceMeters);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
