namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class ILaserPointerAdvancedTargetProxy : ITargetProxy {
  private HandleRef swigCPtr;

  public ILaserPointerAdvancedTargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_ILaserPointerAdvancedTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ILaserPointerAdvancedTargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ILaserPointerAdvancedTargetProxy obj) {
    return getCPtr(obj);
  }

  ~ILaserPointerAdvancedTargetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ILaserPointerAdvancedTargetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual LaserPointerOperationModeProxy getLaserPointerAdvancedOperationMode() {
    LaserPointerOperationModeProxy ret = (LaserPointerOperationModeProxy)NativeBindings.CSharp_ILaserPointerAdvancedTargetProxy_getLaserPointerAdvancedOperationMode(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setLaserPointerAdvancedOperationMode(LaserPointerOperationModeProxy mode) {
    NativeBindings.CSharp_ILaserPointerAdvancedTargetProxy_setLaserPointerAdvancedOperationMode(swigCPtr, (int)mode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
