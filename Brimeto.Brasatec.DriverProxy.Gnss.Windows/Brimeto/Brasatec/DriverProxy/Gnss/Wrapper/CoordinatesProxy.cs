namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class CoordinatesProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public CoordinatesProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(CoordinatesProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(CoordinatesProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(CoordinatesProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(CoordinatesProxy obj) {
    return getCPtr(obj);
  }

  ~CoordinatesProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_CoordinatesProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public CoordinatesProxy(double latitude, double longitude, double height) : this(global::App.Gnss.NativeBindings.new_CoordinatesProxy(latitude, longitude, height), true) {
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual double getHeight() {
    double ret = global::App.Gnss.NativeBindings.CoordinatesProxy_getHeight(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getLatitude() {
    double ret = global::App.Gnss.NativeBindings.CoordinatesProxy_getLatitude(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getLongitude() {
    double ret = global::App.Gnss.NativeBindings.CoordinatesProxy_getLongitude(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
