namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecRadioConfigurationTSProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  public IBrasatecRadioConfigurationTSProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IBrasatecRadioConfigurationTSProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecRadioConfigurationTSProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecRadioConfigurationTSProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecRadioConfigurationTSProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecRadioConfigurationTSProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public static IBrasatecRadioConfigurationTSProxy getBrasatecRadioConfigurationTS(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecRadioConfigurationTSProxy_getBrasatecRadioConfigurationTS(IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecRadioConfigurationTSProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecRadioConfigurationTSProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual RadioModeVector listSupportedRadioModes() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecRadioConfigurationTSProxy_listSupportedRadioModes(swigCPtr);
    RadioModeVector ret = (cPtr == IntPtr.Zero) ? null : new RadioModeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IRadioConfigurationTSProxy createRadioConfiguration(RadioModeProxy mode) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecRadioConfigurationTSProxy_createRadioConfiguration(swigCPtr, (int)mode);
    IRadioConfigurationTSProxy ret = (cPtr == IntPtr.Zero) ? null : new IRadioConfigurationTSProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IRadioConfigurationTSProxy getRadioConfiguration() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecRadioConfigurationTSProxy_getRadioConfiguration(swigCPtr);
    IRadioConfigurationTSProxy ret = (cPtr == IntPtr.Zero) ? null : new IRadioConfigurationTSProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setRadioConfiguration(IRadioConfigurationTSProxy radioConfiguration) {
    NativeBindings.CSharp_IBrasatecRadioConfigurationTSProxy_setRadioConfiguration(swigCPtr, IRadioConfigurationTSProxy.GetCPtr(radioConfiguration));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
