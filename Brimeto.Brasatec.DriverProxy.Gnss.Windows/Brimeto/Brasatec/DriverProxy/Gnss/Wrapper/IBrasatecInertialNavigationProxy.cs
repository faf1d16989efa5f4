/*
 * Exposes a native inertial-navigation interface to managed code: listing and choosing navigation
 * modes, reading IMU state and data, managing calibration age, and starting or stopping IMU
 * streaming with listeners for state, data and streaming changes. Every instance method forwards
 * swigCPtr and its arguments to NativeBindings, then turns a pending native exception into a
 * managed throw before returning. Enum arguments cross as int and enum results come back as int.
 * Object results are wrapped in new proxies that own their native memory. Instances come from
 * getBrasatecInertialNavigation, which wraps without ownership, and Dispose or the finalizer
 * releases the handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IBrasatecInertialNavigationProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  /// <summary>
  /// Uncast native address, used for every call in this class. It becomes zero once disposed.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// Null maps to a zero HandleRef, so comparing or forwarding a missing proxy never dereferences
  /// null.
  /// </summary>
  internal static HandleRef GetNativeHandle(IBrasatecInertialNavigationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// The base receives the pointer produced by brasatecInertialNavigationFactory_dynamic_cast and
  /// the ownership flag. This class stores cPtr itself.
  /// </summary>
  internal IBrasatecInertialNavigationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.brasatecInertialNavigationFactory_dynamic_cast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  ~IBrasatecInertialNavigationProxy() {
    Dispose();
  }

  public override void Dispose() {
    // This runs under a lock on the instance, so two threads disposing at once cannot both pass
    // the non-zero check and delete twice.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Non-owning proxies, such as those from getBrasatecInertialNavigation, only clear their handle
        // and never delete the native object.
        if (swigCMemOwn) {
          // Clearing the inherited flag first means base.Dispose sees no ownership left when it
          // runs at the end.
          swigCMemOwn = false;
          NativeBindings.delete_IBrasatecInertialNavigationProxy(swigCPtr);
        }
        // After this a second Dispose skips the delete entirely.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Proxies count as equal when they wrap the same native address, whatever managed instances they
  /// are. Null and other types give false.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBrasatecInertialNavigationProxy) {
      HandleRef compareCPtr = IBrasatecInertialNavigationProxy.GetNativeHandle((IBrasatecInertialNavigationProxy)obj);

      equal = (swigCPtr.Handle.ToInt64() == compareCPtr.Handle.ToInt64());
    }
    return equal;
  }

  /// <summary>
  /// The hash is the low 32 bits of the address. Distinct objects can collide, but equal proxies
  /// always match.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual InertialNavigationModeVector listSupportedInertialNavigationModes() {
    // The vector proxy is created with ownership true, so the caller's vector handles that native
    // list rather than this proxy.
    InertialNavigationModeVector ret = new InertialNavigationModeVector(NativeBindings.IBrasatecInertialNavigationProxy_listSupportedInertialNavigationModes(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupported(InertialNavigationModeProxy mode) {
    // The mode is passed as its int value. The answer comes from the native side, and any native
    // error surfaces as an exception instead of a false result.
    bool ret = NativeBindings.IBrasatecInertialNavigationProxy_isSupported(swigCPtr, (int)mode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setInertialNavigationMode(InertialNavigationModeProxy mode) {
    // The mode is not checked against isSupported here. An unsupported mode reaches the native
    // call, and any failure it records is rethrown below.
    NativeBindings.IBrasatecInertialNavigationProxy_setInertialNavigationMode(swigCPtr, (int)mode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual InertialNavigationModeProxy getInertialNavigationMode() {
    // The int is cast back to InertialNavigationModeProxy without validation.
    int ret = NativeBindings.IBrasatecInertialNavigationProxy_getInertialNavigationMode(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (InertialNavigationModeProxy)ret;
  }

  public virtual CalibrationAgeInformationProxy getCalibrationAgeInformation() {
    // The returned calibration-age proxy owns its native copy.
    CalibrationAgeInformationProxy ret = new CalibrationAgeInformationProxy(NativeBindings.IBrasatecInertialNavigationProxy_getCalibrationAgeInformation(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setCalibrationAgeLimit(int calibrationAgeLimit) {
    NativeBindings.IBrasatecInertialNavigationProxy_setCalibrationAgeLimit(swigCPtr, calibrationAgeLimit);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addImuStateListener(IInertialNavigationImuStateListenerProxy listener) {
    // State listeners are converted with ToHandleRef, while data and streaming listeners below use
    // getCPtr. Each listener type supplies its own handle helper.
    NativeBindings.IBrasatecInertialNavigationProxy_addImuStateListener(swigCPtr, IInertialNavigationImuStateListenerProxy.ToHandleRef(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeImuStateListener(IInertialNavigationImuStateListenerProxy listener) {
    NativeBindings.IBrasatecInertialNavigationProxy_removeImuStateListener(swigCPtr, IInertialNavigationImuStateListenerProxy.ToHandleRef(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addImuDataListener(IInertialNavigationImuDataListenerProxy listener) {
    NativeBindings.IBrasatecInertialNavigationProxy_addImuDataListener(swigCPtr, IInertialNavigationImuDataListenerProxy.getCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeImuDataListener(IInertialNavigationImuDataListenerProxy listener) {
    NativeBindings.IBrasatecInertialNavigationProxy_removeImuDataListener(swigCPtr, IInertialNavigationImuDataListenerProxy.getCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addStreamingStateChangedListener(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy listener) {
    NativeBindings.IBrasatecInertialNavigationProxy_addStreamingStateChangedListener(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy.getCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeStreamingStateChangedListener(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy listener) {
    NativeBindings.IBrasatecInertialNavigationProxy_removeStreamingStateChangedListener(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy.getCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.StreamingStateProxy getStreamingState() {
    int ret = NativeBindings.IBrasatecInertialNavigationProxy_getStreamingState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.StreamingStateProxy)ret;
  }

  public virtual MotionSensorStateProxy getImuState() {
    // MotionSensorStateProxy is shared with the electronic bubble, and the raw int is cast with no
    // range check.
    int ret = NativeBindings.IBrasatecInertialNavigationProxy_getImuState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (MotionSensorStateProxy)ret;
  }

  public virtual InertialNavigationImuDataProxy getImuData() {
    // Each call wraps a fresh owning InertialNavigationImuDataProxy around what the native side
    // returns.
    InertialNavigationImuDataProxy ret = new InertialNavigationImuDataProxy(NativeBindings.IBrasatecInertialNavigationProxy_getImuData(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void startStreamingImuData() {
    // Start and stop take no arguments. Streaming progress is reported through the streaming-state
    // listeners and getStreamingState, not through a return value.
    NativeBindings.IBrasatecInertialNavigationProxy_startStreamingImuData(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void stopStreamingImuData() {
    NativeBindings.IBrasatecInertialNavigationProxy_stopStreamingImuData(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Looks up the inertial-navigation interface via iObj's base pointer. Zero gives null, and
  /// anything else gives a non-owning wrapper whose Dispose never deletes the native object. A
  /// pending exception discards the wrapper and throws.
  /// </summary>
  public static IBrasatecInertialNavigationProxy getBrasatecInertialNavigation(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.IBrasatecInertialNavigationProxy_getBrasatecInertialNavigation(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecInertialNavigationProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecInertialNavigationProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}
}
