namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecTrackLightProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  public IBrasatecTrackLightProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IBrasatecTrackLightProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecTrackLightProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecTrackLightProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecTrackLightProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecTrackLightProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public static IBrasatecTrackLightProxy getBrasatecTrackLight(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecTrackLightProxy_getBrasatecTrackLight(IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecTrackLightProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecTrackLightProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TrackLightStateProxy getTrackLightState() {
    TrackLightStateProxy ret = (TrackLightStateProxy)NativeBindings.CSharp_IBrasatecTrackLightProxy_getTrackLightState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setTrackLightState(TrackLightStateProxy state) {
    NativeBindings.CSharp_IBrasatecTrackLightProxy_setTrackLightState(swigCPtr, (int)state);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual TrackLightStateVector listSupportedTrackLightStates() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecTrackLightProxy_listSupportedTrackLightStates(swigCPtr);
    TrackLightStateVector ret = (cPtr == IntPtr.Zero) ? null : new TrackLightStateVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
