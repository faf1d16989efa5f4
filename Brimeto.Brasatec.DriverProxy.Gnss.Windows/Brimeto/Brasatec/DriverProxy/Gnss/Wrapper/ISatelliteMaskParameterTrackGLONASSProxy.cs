namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class ISatelliteMaskParameterTrackGLONASSProxy : ISatelliteMaskParameterProxy {
  private HandleRef swigCPtr;

  public ISatelliteMaskParameterTrackGLONASSProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.ISatelliteMaskParameterTrackGLONASSProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ISatelliteMaskParameterTrackGLONASSProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ISatelliteMaskParameterTrackGLONASSProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(ISatelliteMaskParameterTrackGLONASSProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(ISatelliteMaskParameterTrackGLONASSProxy obj) {
    return getCPtr(obj);
  }

  ~ISatelliteMaskParameterTrackGLONASSProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_ISatelliteMaskParameterTrackGLONASSProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual bool getTrackGLONASS() {
    bool ret = global::App.Gnss.NativeBindings.ISatelliteMaskParameterTrackGLONASSProxy_getTrackGLONASS(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setTrackGLONASS(bool p0) {
    global::App.Gnss.NativeBindings.ISatelliteMaskParameterTrackGLONASSProxy_setTrackGLONASS(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

}

}
