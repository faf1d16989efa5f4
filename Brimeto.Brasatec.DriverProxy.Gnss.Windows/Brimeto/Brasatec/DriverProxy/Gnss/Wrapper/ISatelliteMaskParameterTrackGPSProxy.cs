namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class ISatelliteMaskParameterTrackGPSProxy : ISatelliteMaskParameterProxy {
  private HandleRef swigCPtr;

  public ISatelliteMaskParameterTrackGPSProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.ISatelliteMaskParameterTrackGPSProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ISatelliteMaskParameterTrackGPSProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ISatelliteMaskParameterTrackGPSProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(ISatelliteMaskParameterTrackGPSProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(ISatelliteMaskParameterTrackGPSProxy obj) {
    return getCPtr(obj);
  }

  ~ISatelliteMaskParameterTrackGPSProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_ISatelliteMaskParameterTrackGPSProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual bool getTrackGPS() {
    bool ret = global::App.Gnss.NativeBindings.ISatelliteMaskParameterTrackGPSProxy_getTrackGPS(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setTrackGPS(bool p0) {
    global::App.Gnss.NativeBindings.ISatelliteMaskParameterTrackGPSProxy_setTrackGPS(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

}

}
