namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IPrismIdTargetProxy : ITargetProxy {
  private HandleRef swigCPtr;

  public IPrismIdTargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IPrismIdTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IPrismIdTargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IPrismIdTargetProxy obj) {
    return getCPtr(obj);
  }

  ~IPrismIdTargetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IPrismIdTargetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual int getTargetId() {
    int ret = NativeBindings.CSharp_IPrismIdTargetProxy_getTargetId(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setTargetId(int targetId) {
    NativeBindings.CSharp_IPrismIdTargetProxy_setTargetId(swigCPtr, targetId);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual IntVectorTS listSupportedTargetIds() {
    IntPtr cPtr = NativeBindings.CSharp_IPrismIdTargetProxy_listSupportedTargetIds(swigCPtr);
    IntVectorTS ret = (cPtr == IntPtr.Zero) ? null : new IntVectorTS(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
