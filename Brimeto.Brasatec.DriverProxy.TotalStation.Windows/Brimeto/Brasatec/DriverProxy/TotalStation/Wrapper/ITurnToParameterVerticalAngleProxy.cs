/*
 * Wraps a native vertical-angle turn-to parameter so managed code can read and set its angle and
 * query its parameter type. Each call passes the held native handle to a NativeBindings entry
 * point and then rethrows any exception the native side left pending, so a native error surfaces
 * as a managed exception right after the call. Dispose frees the native object only when this
 * wrapper owns it, and then hands off to the base wrapper.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class ITurnToParameterVerticalAngleProxy : ITurnToParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base class receives the upcast pointer to the base-type part of the native object, while
  /// this class keeps the original pointer for its own calls.
  /// </summary>
  internal ITurnToParameterVerticalAngleProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_ITurnToParameterVerticalAngleProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  internal static HandleRef GetCPtr(ITurnToParameterVerticalAngleProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITurnToParameterVerticalAngleProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Clearing the shared ownership flag before base.Dispose runs keeps the base from deleting
        // the same native object a second time.
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ITurnToParameterVerticalAngleProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ITurnToParameterVerticalAngleProxy)
      equal = (((ITurnToParameterVerticalAngleProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // Wrappers that are equal share a handle, so they hash alike; the cast keeps only the low 32
    // bits of the address.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public override TurnToParameterTypeProxy getTurnToParameterType() {
    int ret = NativeBindings.CSharp_ITurnToParameterVerticalAngleProxy_getTurnToParameterType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The native int is cast straight to the enum with no range check.
    return (TurnToParameterTypeProxy)ret;
  }

  public virtual double getVerticalAngle() {
    double ret = NativeBindings.CSharp_ITurnToParameterVerticalAngleProxy_getVerticalAngle(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setVerticalAngle(double verticalAngle) {
    NativeBindings.CSharp_ITurnToParameterVerticalAngleProxy_setVerticalAngle(swigCPtr, verticalAngle);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
