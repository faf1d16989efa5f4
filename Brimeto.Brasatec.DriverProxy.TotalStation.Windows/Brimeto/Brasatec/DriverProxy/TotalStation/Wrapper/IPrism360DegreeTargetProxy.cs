namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IPrism360DegreeTargetProxy : ITargetProxy {
  private HandleRef swigCPtr;

  public IPrism360DegreeTargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IPrism360DegreeTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IPrism360DegreeTargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IPrism360DegreeTargetProxy obj) {
    return getCPtr(obj);
  }

  ~IPrism360DegreeTargetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IPrism360DegreeTargetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual Prism360DegreeTargetLockModeProxy getTargetLockMode() {
    Prism360DegreeTargetLockModeProxy ret = (Prism360DegreeTargetLockModeProxy)NativeBindings.CSharp_IPrism360DegreeTargetProxy_getTargetLockMode(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setTargetLockMode(Prism360DegreeTargetLockModeProxy mode) {
    NativeBindings.CSharp_IPrism360DegreeTargetProxy_setTargetLockMode(swigCPtr, (int)mode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual Prism360DegreeTargetLockModeVector listSupportedTargetLockModes() {
    IntPtr cPtr = NativeBindings.CSharp_IPrism360DegreeTargetProxy_listSupportedTargetLockModes(swigCPtr);
    Prism360DegreeTargetLockModeVector ret = (cPtr == IntPtr.Zero) ? null : new Prism360DegreeTargetLockModeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
