namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecTrackingProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  public IBrasatecTrackingProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IBrasatecTrackingProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecTrackingProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecTrackingProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecTrackingProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecTrackingProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public static IBrasatecTrackingProxy getBrasatecTracking(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecTrackingProxy_getBrasatecTracking(IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecTrackingProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecTrackingProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TrackingStateProxy getTrackingState() {
    TrackingStateProxy ret = (TrackingStateProxy)NativeBindings.CSharp_IBrasatecTrackingProxy_getTrackingState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TrackingModeVector listSupportedTrackingModes() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecTrackingProxy_listSupportedTrackingModes(swigCPtr);
    TrackingModeVector ret = (cPtr == IntPtr.Zero) ? null : new TrackingModeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isTargetSupported(ITargetProxy target, TrackingModeProxy mode) {
    bool ret = NativeBindings.CSharp_IBrasatecTrackingProxy_isTargetSupported(swigCPtr, ITargetProxy.getCPtr(target), (int)mode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void startTracking(TrackingModeProxy mode) {
    NativeBindings.CSharp_IBrasatecTrackingProxy_startTracking(swigCPtr, (int)mode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void stopTracking() {
    NativeBindings.CSharp_IBrasatecTrackingProxy_stopTracking(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addTrackingStateChangedListener(ITrackingStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecTrackingProxy_addTrackingStateChangedListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeTrackingStateChangedListener(ITrackingStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecTrackingProxy_removeTrackingStateChangedListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addTrackingObservationsListener(ITrackingObservationsListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecTrackingProxy_addTrackingObservationsListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeTrackingObservationsListener(ITrackingObservationsListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecTrackingProxy_removeTrackingObservationsListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
