namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IStatusLightConfigurationProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IStatusLightConfigurationProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IStatusLightConfigurationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IStatusLightConfigurationProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetNativeHandle(IStatusLightConfigurationProxy obj) {
    return getCPtr(obj);
  }

  ~IStatusLightConfigurationProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IStatusLightConfigurationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual int getBrightness() {
    int ret = NativeBindings.CSharp_IStatusLightConfigurationProxy_getBrightness(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual StatusLightStateProxy getLightState() {
    StatusLightStateProxy ret = (StatusLightStateProxy)NativeBindings.CSharp_IStatusLightConfigurationProxy_getLightState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual StatusLightTypeProxy getLightType() {
    StatusLightTypeProxy ret = (StatusLightTypeProxy)NativeBindings.CSharp_IStatusLightConfigurationProxy_getLightType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual StatusLightStateVector listSupportedStatusLightStates() {
    StatusLightStateVector ret = NativeBindings.CSharp_IStatusLightConfigurationProxy_listSupportedStatusLightStates(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setBrightness(int p0) {
    NativeBindings.CSharp_IStatusLightConfigurationProxy_setBrightness(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setLightState(StatusLightStateProxy p0) {
    NativeBindings.CSharp_IStatusLightConfigurationProxy_setLightState(swigCPtr, (int)p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
