/*
 * Serves as the base proxy for servo-focus advanced parameters. It holds the native pointer and
 * ownership flag, reports which parameter type a native object is, and offers static accessors
 * that return a typed proxy for the distance, focus-mode or position-step variant. An accessor
 * passes the given proxy's handle to native code and wraps the pointer that comes back, and a zero
 * pointer yields null. Ownership is fixed at construction and checked once in Dispose.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

public class IServoFocusAdvancedParameterProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// This flag is protected so derived proxies can clear it before their own delete, which stops
  /// this class's Dispose from deleting again.
  /// </summary>
  protected bool swigCMemOwn;

  internal IServoFocusAdvancedParameterProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IServoFocusAdvancedParameterProxy obj) {
    // A null proxy maps to a zero handle, so the static accessors can pass null straight to native
    // code.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IServoFocusAdvancedParameterProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
        NativeBindings.CSharp_delete_IServoFocusAdvancedParameterProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IServoFocusAdvancedParameterProxy)
      equal = (((IServoFocusAdvancedParameterProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual ServoFocusParameterTypeProxy getServoFocusParameterType() {
    int ret = NativeBindings.CSharp_IServoFocusAdvancedParameterProxy_getServoFocusParameterType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The native int is cast to the enum without a range check, so an undefined value still comes
    // back as that number.
    return (ServoFocusParameterTypeProxy)ret;
  }

  public static IServoFocusAdvancedParameterDistanceMetersProxy getServoFocusAdvancedParameterDistanceMeters(IServoFocusAdvancedParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IServoFocusAdvancedParameterProxy_getServoFocusAdvancedParameterDistanceMeters(IServoFocusAdvancedParameterProxy.GetHandleRef(iObj));
    IServoFocusAdvancedParameterDistanceMetersProxy ret = (cPtr == IntPtr.Zero) ? null : new IServoFocusAdvancedParameterDistanceMetersProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IServoFocusAdvancedParameterFocusModeProxy getServoFocusAdvancedParameterFocusMode(IServoFocusAdvancedParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IServoFocusAdvancedParameterProxy_getServoFocusAdvancedParameterFocusMode(IServoFocusAdvancedParameterProxy.GetHandleRef(iObj));
    // The wrapper is created with ownership false, so disposing it only zeroes its handles and
    // never deletes the native object.
    IServoFocusAdvancedParameterFocusModeProxy ret = (cPtr == IntPtr.Zero) ? null : new IServoFocusAdvancedParameterFocusModeProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IServoFocusAdvancedParameterPositionStepProxy getServoFocusAdvancedParameterPositionStep(IServoFocusAdvancedParameterProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IServoFocusAdvancedParameterProxy_getServoFocusAdvancedParameterPositionStep(IServoFocusAdvancedParameterProxy.GetHandleRef(iObj));
    IServoFocusAdvancedParameterPositionStepProxy ret = (cPtr == IntPtr.Zero) ? null : new IServoFocusAdvancedParameterPositionStepProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
