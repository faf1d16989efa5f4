namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IPrismAdvancedTargetProxy : ITargetProxy {
  private HandleRef swigCPtr;

  public IPrismAdvancedTargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IPrismAdvancedTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IPrismAdvancedTargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IPrismAdvancedTargetProxy obj) {
    return getCPtr(obj);
  }

  ~IPrismAdvancedTargetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IPrismAdvancedTargetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual TargetStateProxy getState() {
    TargetStateProxy ret = (TargetStateProxy)NativeBindings.CSharp_IPrismAdvancedTargetProxy_getState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual WorkingModeProxy getWorkingMode() {
    WorkingModeProxy ret = (WorkingModeProxy)NativeBindings.CSharp_IPrismAdvancedTargetProxy_getWorkingMode(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setWorkingMode(WorkingModeProxy mode) {
    NativeBindings.CSharp_IPrismAdvancedTargetProxy_setWorkingMode(swigCPtr, (int)mode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual WorkingModeVector listSupportedWorkingModes() {
    IntPtr cPtr = NativeBindings.CSharp_IPrismAdvancedTargetProxy_listSupportedWorkingModes(swigCPtr);
    WorkingModeVector ret = (cPtr == IntPtr.Zero) ? null : new WorkingModeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
