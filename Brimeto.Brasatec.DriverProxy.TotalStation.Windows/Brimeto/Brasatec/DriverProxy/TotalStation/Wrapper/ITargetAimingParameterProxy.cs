/*
 * Wraps a native target-aiming parameter object, held as a pointer in a HandleRef, and forwards
 * each call to a NativeBindings entry point. After every native call, an exception the native side
 * left pending is rethrown before the result is used. The two static getters wrap their results
 * without ownership, so disposing those wrappers never deletes native memory.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class ITargetAimingParameterProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal ITargetAimingParameterProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper maps to a zero handle, so the static getters pass a null pointer to native code
  /// instead of throwing here.
  /// </summary>
  internal static HandleRef GetCPtr(ITargetAimingParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITargetAimingParameterProxy() {
    Dispose();
  }

  /// <summary>
  /// Clearing swigCMemOwn before the delete and zeroing the handle afterwards mean an explicit call
  /// followed by the finalizer deletes at most once.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ITargetAimingParameterProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality compares native pointers, so separate wrappers of one native object are equal, and
  /// all disposed wrappers (zero handle) equal each other.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ITargetAimingParameterProxy) {
        equal = (((ITargetAimingParameterProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual TargetAimingParameterTypeProxy getTargetAimingParameterType() {
    int ret = NativeBindings.CSharp_ITargetAimingParameterProxy_getTargetAimingParameterType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The native int is cast without a range check, so undefined enum values pass through.
    return (TargetAimingParameterTypeProxy)ret;
  }

  public static ITargetAimingParameterLostTargetFollowTimeProxy getTargetAimingParameterLostTargetFollowTime(ITargetAimingParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_ITargetAimingParameterProxy_getTargetAimingParameterLostTargetFollowTime(GetCPtr(iObj));
    // A zero pointer gives null; otherwise the non-owning wrapper leaves deletion to the native
    // side.
    ITargetAimingParameterLostTargetFollowTimeProxy ret = (cPtr == IntPtr.Zero) ? null : new ITargetAimingParameterLostTargetFollowTimeProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ITargetAimingParameterKnobSpeedProxy getTargetAimingParameterKnobSpeed(ITargetAimingParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_ITargetAimingParameterProxy_getTargetAimingParameterKnobSpeed(GetCPtr(iObj));
    ITargetAimingParameterKnobSpeedProxy ret = (cPtr == IntPtr.Zero) ? null : new ITargetAimingParameterKnobSpeedProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
