namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrimeto360TargetProxy : ITargetProxy {
  private HandleRef swigCPtr;

  public IBrimeto360TargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IBrimeto360TargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrimeto360TargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrimeto360TargetProxy obj) {
    return getCPtr(obj);
  }

  ~IBrimeto360TargetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrimeto360TargetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual Brimeto360CheckIdModeProxy getCheckIdMode() {
    Brimeto360CheckIdModeProxy ret = (Brimeto360CheckIdModeProxy)NativeBindings.CSharp_IBrimeto360TargetProxy_getCheckIdMode(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setCheckIdMode(Brimeto360CheckIdModeProxy mode) {
    NativeBindings.CSharp_IBrimeto360TargetProxy_setCheckIdMode(swigCPtr, (int)mode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual Brimeto360CheckIdModeVector listSupportedCheckIdModes() {
    IntPtr cPtr = NativeBindings.CSharp_IBrimeto360TargetProxy_listSupportedCheckIdModes(swigCPtr);
    Brimeto360CheckIdModeVector ret = (cPtr == IntPtr.Zero) ? null : new Brimeto360CheckIdModeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
