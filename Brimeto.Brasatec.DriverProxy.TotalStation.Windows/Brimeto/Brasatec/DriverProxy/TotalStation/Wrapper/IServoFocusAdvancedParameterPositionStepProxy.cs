/*
 * Exposes a native position-step parameter object to managed code, so callers can read its
 * minimum, maximum and current step and set a new step. Lifetime handling matches the other
 * parameter proxies: this class holds its own pointer, the base class holds the upcast pointer,
 * and one swigCMemOwn flag is shared. Any native error left pending by a call is thrown as a
 * managed exception right after it.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class IServoFocusAdvancedParameterPositionStepProxy : IServoFocusAdvancedParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// IServoFocusAdvancedParameterProxy.getServoFocusAdvancedParameterPositionStep passes false
  /// here, so Dispose on such an instance never deletes the native object.
  /// </summary>
  internal IServoFocusAdvancedParameterPositionStepProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IServoFocusAdvancedParameterPositionStepProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IServoFocusAdvancedParameterPositionStepProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IServoFocusAdvancedParameterPositionStepProxy() {
    Dispose();
  }

  public override void Dispose() {
    // The lock serializes the finalizer and explicit calls, and the zero-handle check makes a
    // second call skip the delete.
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IServoFocusAdvancedParameterPositionStepProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IServoFocusAdvancedParameterPositionStepProxy)
      equal = (((IServoFocusAdvancedParameterPositionStepProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual int getMinimumPositionStep() {
    int ret = NativeBindings.CSharp_IServoFocusAdvancedParameterPositionStepProxy_getMinimumPositionStep(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getMaximumPositionStep() {
    int ret = NativeBindings.CSharp_IServoFocusAdvancedParameterPositionStepProxy_getMaximumPositionStep(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setPositionStep(int positionStep) {
    // The value goes to native code unchanged, because this wrapper does not compare it with
    // getMinimumPositionStep or getMaximumPositionStep.
    NativeBindings.CSharp_IServoFocusAdvancedParameterPositionStepProxy_setPositionStep(swigCPtr, positionStep);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual int getPositionStep() {
    int ret = NativeBindings.CSharp_IServoFocusAdvancedParameterPositionStepProxy_getPositionStep(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
