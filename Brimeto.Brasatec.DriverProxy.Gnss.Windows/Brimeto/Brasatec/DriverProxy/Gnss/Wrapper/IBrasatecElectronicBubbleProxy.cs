/*
 * Wraps a native electronic-bubble object in a managed class, so callers can register state, tilt
 * and streaming listeners, read tilt values and calibration age, and start or stop tilt streaming.
 * Each instance method passes swigCPtr to a matching NativeBindings entry point. After the call
 * returns, it checks NativeBindings.PendingException and rethrows any exception recorded during
 * the native call. Callers get instances from the static getBrasatecElectronicBubble, which looks
 * up the interface on an existing interface proxy. Dispose, called directly or from the finalizer,
 * releases the handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IBrasatecElectronicBubbleProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  /// <summary>
  /// Raw native address as passed to the constructor. The base class holds the pointer from the
  /// factory cast instead, so the two may differ. Dispose sets this to zero, and Equals and
  /// GetHashCode then see zero.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// A null proxy maps to a zero handle instead of throwing, so callers can pass it straight to a
  /// native binding.
  /// </summary>
  internal static HandleRef GetNativeHandle(IBrasatecElectronicBubbleProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// The base interface proxy receives the result of brasatecElectronicBubbleFactory_dynamic_cast
  /// plus the ownership flag, which it keeps as swigCMemOwn for Dispose to read. This class keeps
  /// the uncast cPtr.
  /// </summary>
  internal IBrasatecElectronicBubbleProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.brasatecElectronicBubbleFactory_dynamic_cast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  ~IBrasatecElectronicBubbleProxy() {
    Dispose();
  }

  public override void Dispose() {
    // Locking on this serialises concurrent Dispose calls. Together with clearing swigCMemOwn
    // before the delete, this keeps delete_IBrasatecElectronicBubbleProxy from running twice for
    // one proxy.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Only proxies that own their native memory delete it; instances returned by
        // getBrasatecElectronicBubble are created without ownership and just drop their handle.
        if (swigCMemOwn) {
          // The ownership flag is shared with the base class, so base.Dispose, which runs
          // afterwards, already sees it as false.
          swigCMemOwn = false;
          NativeBindings.delete_IBrasatecElectronicBubbleProxy(swigCPtr);
        }
        // A zero handle marks the proxy as disposed. A later Dispose skips this block and only
        // repeats SuppressFinalize and base.Dispose.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Equality compares native addresses only. Two separate proxies over the same native object are
  /// equal, a null or foreign-typed argument gives false, and two disposed proxies, both zero,
  /// compare equal.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBrasatecElectronicBubbleProxy) {
      HandleRef compareCPtr = IBrasatecElectronicBubbleProxy.GetNativeHandle((IBrasatecElectronicBubbleProxy)obj);

      equal = (swigCPtr.Handle.ToInt64() == compareCPtr.Handle.ToInt64());
    }
    return equal;
  }

  /// <summary>
  /// The 64-bit address is truncated to int, so 0x1_0000_0040 hashes to 0x40. Equal addresses still
  /// hash alike, which is what Equals needs.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void addElectronicBubbleStateListener(IElectronicBubbleStateListenerProxy listener) {
    NativeBindings.IBrasatecElectronicBubbleProxy_addElectronicBubbleStateListener(swigCPtr, IElectronicBubbleStateListenerProxy.GetHandleRef(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeElectronicBubbleStateListener(IElectronicBubbleStateListenerProxy listener) {
    NativeBindings.IBrasatecElectronicBubbleProxy_removeElectronicBubbleStateListener(swigCPtr, IElectronicBubbleStateListenerProxy.GetHandleRef(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addTiltValuesListener(ITiltValuesListenerProxy listener) {
    NativeBindings.IBrasatecElectronicBubbleProxy_addTiltValuesListener(swigCPtr, ITiltValuesListenerProxy.GetHandle(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeTiltValuesListener(ITiltValuesListenerProxy listener) {
    NativeBindings.IBrasatecElectronicBubbleProxy_removeTiltValuesListener(swigCPtr, ITiltValuesListenerProxy.GetHandle(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addStreamingStateChangedListener(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy listener) {
    NativeBindings.IBrasatecElectronicBubbleProxy_addStreamingStateChangedListener(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy.getCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeStreamingStateChangedListener(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy listener) {
    NativeBindings.IBrasatecElectronicBubbleProxy_removeStreamingStateChangedListener(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IStreamingStateChangedListenerProxy.getCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.StreamingStateProxy getStreamingState() {
    // The native int is cast straight to the enum with no range check, so a number the enum does
    // not name comes back unchanged as that number.
    int ret = NativeBindings.IBrasatecElectronicBubbleProxy_getStreamingState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (Brimeto.Brasatec.DriverProxy.Common.Wrapper.StreamingStateProxy)ret;
  }

  public virtual MotionSensorStateProxy getElectronicBubbleState() {
    int ret = NativeBindings.IBrasatecElectronicBubbleProxy_getElectronicBubbleState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (MotionSensorStateProxy)ret;
  }

  public virtual TiltValuesProxy getTiltValues() {
    // The result is wrapped with ownership true, so the returned TiltValuesProxy, not this proxy,
    // is responsible for the native value.
    TiltValuesProxy ret = new TiltValuesProxy(NativeBindings.IBrasatecElectronicBubbleProxy_getTiltValues(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void startStreamingTiltValues() {
    NativeBindings.IBrasatecElectronicBubbleProxy_startStreamingTiltValues(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void startStreamingTiltValues(PositionRateProxy tiltRate) {
    // The rate enum crosses as its int value to the separate __SWIG_0 binding, which the
    // parameterless overload does not use.
    NativeBindings.IBrasatecElectronicBubbleProxy_startStreamingTiltValues__SWIG_0(swigCPtr, (int)tiltRate);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void stopStreamingTiltValues() {
    NativeBindings.IBrasatecElectronicBubbleProxy_stopStreamingTiltValues(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual CalibrationAgeInformationProxy getCalibrationAgeInformation() {
    CalibrationAgeInformationProxy ret = new CalibrationAgeInformationProxy(NativeBindings.IBrasatecElectronicBubbleProxy_getCalibrationAgeInformation(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setCalibrationAgeLimit(int calibrationAgeLimit) {
    // No managed range check is done, so zero or negative limits reach the native call as given.
    NativeBindings.IBrasatecElectronicBubbleProxy_setCalibrationAgeLimit(swigCPtr, calibrationAgeLimit);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Looks up the bubble interface through iObj's base pointer. A zero result yields null.
  /// Otherwise the wrapper is built with cMemoryOwn false, so disposing it never calls the native
  /// delete. If an exception is pending, the wrapper already built is dropped and the exception is
  /// thrown.
  /// </summary>
  public static IBrasatecElectronicBubbleProxy getBrasatecElectronicBubble(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.IBrasatecElectronicBubbleProxy_getBrasatecElectronicBubble(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecElectronicBubbleProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecElectronicBubbleProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}
}
