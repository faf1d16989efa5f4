/*
 * Exposes a native camera focus feature to .NET by holding a handle to the native object and
 * forwarding every call through NativeMethods with that handle as the first argument. After each
 * native call the shared NativeMethods.ErrorState is checked, and any pending error is thrown as
 * an exception, so a native failure surfaces at the call that caused it. Listeners are passed as
 * their own native handles. Focus modes and states travel as ints cast to and from FocusModeProxy
 * and FocusStateProxy, while position steps and distances pass through unchanged. The native
 * object is released by Dispose, called directly or from the finalizer, and only if this wrapper
 * owns it.
 */
using System;
using System.Runtime.InteropServices;
using CameraFeatures;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

public class ICameraFeatureFocusProxy : ICameraFeatureProxy {
  /// <summary>
  /// Handle to the native focus object. The base class is given a separate upcast pointer, and this
  /// handle is zeroed once Dispose has run.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted to the base feature type, while this class keeps the
  /// original cPtr for its own calls; cMemoryOwn decides whether Dispose deletes the native object.
  /// </summary>
  public ICameraFeatureFocusProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeMethods.ICameraFeatureFocusProxy_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICameraFeatureFocusProxy obj) {
    // A null wrapper maps to a zero handle, so callers can pass null through to native code
    // without a separate check.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICameraFeatureFocusProxy() {
    Dispose();
  }

  public override void Dispose() {
    // The lock keeps a finalizer run and an explicit Dispose from overlapping. Clearing
    // swigCMemOwn before deleting and zeroing the handle afterwards means a second call deletes
    // nothing.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_ICameraFeatureFocusProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if(obj is ICameraFeatureFocusProxy) {
      ICameraFeatureFocusProxy p = (ICameraFeatureFocusProxy)obj;
      // Equality is identity of the native pointer, so two wrappers created separately over the
      // same native object compare equal.
      equal = (swigCPtr.Handle.ToInt64() == p.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    // Narrowing the 64-bit value to int can give distinct handles the same hash, but handles that
    // are equal under Equals always hash alike.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void addFocusStateChangedListener(IFocusStateChangedListenerProxy listener) {
    NativeMethods.ICameraFeatureFocusProxy_addFocusStateChangedListener(swigCPtr, IFocusStateChangedListenerProxy.GetCPtr(listener));
    // Every forwarded call ends with this check; without it a native failure from this call would
    // not be reported here.
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual void removeFocusStateChangedListener(IFocusStateChangedListenerProxy listener) {
    NativeMethods.ICameraFeatureFocusProxy_removeFocusStateChangedListener(swigCPtr, IFocusStateChangedListenerProxy.GetCPtr(listener));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual void addFocusChangedListener(IFocusChangedListenerProxy listener) {
    NativeMethods.ICameraFeatureFocusProxy_addFocusChangedListener(swigCPtr, IFocusChangedListenerProxy.GetCPtr(listener));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual void removeFocusChangedListener(IFocusChangedListenerProxy listener) {
    NativeMethods.ICameraFeatureFocusProxy_removeFocusChangedListener(swigCPtr, IFocusChangedListenerProxy.GetCPtr(listener));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual void addFocusModeChangedListener(IFocusModeChangedListenerProxy listener) {
    NativeMethods.ICameraFeatureFocusProxy_addFocusModeChangedListener(swigCPtr, IFocusModeChangedListenerProxy.GetCPtr(listener));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual void removeFocusModeChangedListener(IFocusModeChangedListenerProxy listener) {
    NativeMethods.ICameraFeatureFocusProxy_removeFocusModeChangedListener(swigCPtr, IFocusModeChangedListenerProxy.GetCPtr(listener));
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual FocusStateProxy getCurrentFocusState() {
    int ret = NativeMethods.ICameraFeatureFocusProxy_getCurrentFocusState(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    // The native int is cast without a range check, so a value FocusStateProxy does not name comes
    // back as an unnamed enum value rather than an error.
    return (FocusStateProxy)ret;
  }

  public virtual FocusModeProxy getFocusMode() {
    int ret = NativeMethods.ICameraFeatureFocusProxy_getFocusMode(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return (FocusModeProxy)ret;
  }

  public virtual void setFocusMode(FocusModeProxy focusMode) {
    NativeMethods.ICameraFeatureFocusProxy_setFocusMode(swigCPtr, (int)focusMode);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual FocusModeVectorVision listSupportedFocusModes() {
    // The vector is created with ownership set to true, so the returned wrapper, not this feature,
    // holds the native list.
    FocusModeVectorVision ret = new FocusModeVectorVision(NativeMethods.ICameraFeatureFocusProxy_listSupportedFocusModes(swigCPtr), true);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual bool isSupported(FocusModeProxy focusMode) {
    bool ret = NativeMethods.ICameraFeatureFocusProxy_isSupported(swigCPtr, (int)focusMode);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual int getMinimumPositionStep() {
    int ret = NativeMethods.ICameraFeatureFocusProxy_getMinimumPositionStep(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual int getMaximumPositionStep() {
    int ret = NativeMethods.ICameraFeatureFocusProxy_getMaximumPositionStep(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void setPositionStep(int positionStep) {
    // The value is passed as is, and any range checking is left to the native side; the bounds can
    // be read from getMinimumPositionStep and getMaximumPositionStep.
    NativeMethods.ICameraFeatureFocusProxy_setPositionStep(swigCPtr, positionStep);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual int getPositionStep() {
    int ret = NativeMethods.ICameraFeatureFocusProxy_getPositionStep(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual void focusToDistance(double distance) {
    NativeMethods.ICameraFeatureFocusProxy_focusToDistance(swigCPtr, distance);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

  public virtual double getCurrentFocusDistance() {
    double ret = NativeMethods.ICameraFeatureFocusProxy_getCurrentFocusDistance(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

}

}
