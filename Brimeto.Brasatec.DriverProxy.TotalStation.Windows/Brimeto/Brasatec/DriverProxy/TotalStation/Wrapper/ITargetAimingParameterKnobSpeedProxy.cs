namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class ITargetAimingParameterKnobSpeedProxy : ITargetAimingParameterProxy {
  private HandleRef swigCPtr;

  public ITargetAimingParameterKnobSpeedProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_ITargetAimingParameterKnobSpeedProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ITargetAimingParameterKnobSpeedProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ITargetAimingParameterKnobSpeedProxy obj) {
    return getCPtr(obj);
  }

  ~ITargetAimingParameterKnobSpeedProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ITargetAimingParameterKnobSpeedProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual KnobSpeedModeProxy getKnobSpeedMode() {
    KnobSpeedModeProxy ret = (KnobSpeedModeProxy)NativeBindings.CSharp_ITargetAimingParameterKnobSpeedProxy_getKnobSpeedMode(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setKnobSpeedMode(KnobSpeedModeProxy p0) {
    NativeBindings.CSharp_ITargetAimingParameterKnobSpeedProxy_setKnobSpeedMode(swigCPtr, (int)p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
