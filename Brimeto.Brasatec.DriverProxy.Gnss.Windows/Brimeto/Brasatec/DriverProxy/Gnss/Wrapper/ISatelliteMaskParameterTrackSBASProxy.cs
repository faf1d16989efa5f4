namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class ISatelliteMaskParameterTrackSBASProxy : ISatelliteMaskParameterProxy {
  private HandleRef swigCPtr;

  public ISatelliteMaskParameterTrackSBASProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.ISatelliteMaskParameterTrackSBASProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ISatelliteMaskParameterTrackSBASProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ISatelliteMaskParameterTrackSBASProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(ISatelliteMaskParameterTrackSBASProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(ISatelliteMaskParameterTrackSBASProxy obj) {
    return getCPtr(obj);
  }

  ~ISatelliteMaskParameterTrackSBASProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_ISatelliteMaskParameterTrackSBASProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual bool getTrackSBAS() {
    bool ret = global::App.Gnss.NativeBindings.ISatelliteMaskParameterTrackSBASProxy_getTrackSBAS(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setTrackSBAS(bool p0) {
    global::App.Gnss.NativeBindings.ISatelliteMaskParameterTrackSBASProxy_setTrackSBAS(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

}

}
