namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecStatusLightProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecStatusLightProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecStatusLightProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecStatusLightProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecStatusLightProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecStatusLightProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual IStatusLightConfigurationProxy createStatusLightConfiguration(StatusLightTypeProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecStatusLightProxy_createStatusLightConfiguration(swigCPtr, (int)p0);
    IStatusLightConfigurationProxy ret = (cPtr == IntPtr.Zero) ? null : new IStatusLightConfigurationProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual StatusLightConfigurationVector getStatusLightConfiguration() {
    StatusLightConfigurationVector ret = NativeBindings.CSharp_IBrasatecStatusLightProxy_getStatusLightConfiguration(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual StatusLightTypeVector listSupportedStatusLightTypes() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecStatusLightProxy_listSupportedStatusLightTypes(swigCPtr);
    StatusLightTypeVector ret = (cPtr == IntPtr.Zero) ? null : new StatusLightTypeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setStatusLightConfiguration(StatusLightConfigurationVector p0) {
    NativeBindings.CSharp_IBrasatecStatusLightProxy_setStatusLightConfiguration(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecStatusLightProxy getBrasatecStatusLight(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecStatusLightProxy_getBrasatecStatusLight(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecStatusLightProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecStatusLightProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
