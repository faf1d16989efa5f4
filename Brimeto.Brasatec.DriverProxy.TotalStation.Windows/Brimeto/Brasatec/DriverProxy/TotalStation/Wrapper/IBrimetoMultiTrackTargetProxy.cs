namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrimetoMultiTrackTargetProxy : ITargetProxy {
  private HandleRef swigCPtr;

  public IBrimetoMultiTrackTargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IBrimetoMultiTrackTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrimetoMultiTrackTargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrimetoMultiTrackTargetProxy obj) {
    return getCPtr(obj);
  }

  ~IBrimetoMultiTrackTargetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrimetoMultiTrackTargetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual BrimetoMultiTrackCheckIdModeProxy getCheckIdMode() {
    BrimetoMultiTrackCheckIdModeProxy ret = (BrimetoMultiTrackCheckIdModeProxy)NativeBindings.CSharp_IBrimetoMultiTrackTargetProxy_getCheckIdMode(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setCheckIdMode(BrimetoMultiTrackCheckIdModeProxy mode) {
    NativeBindings.CSharp_IBrimetoMultiTrackTargetProxy_setCheckIdMode(swigCPtr, (int)mode);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual BrimetoMultiTrackCheckIdModeVector listSupportedCheckIdModes() {
    IntPtr cPtr = NativeBindings.CSharp_IBrimetoMultiTrackTargetProxy_listSupportedCheckIdModes(swigCPtr);
    BrimetoMultiTrackCheckIdModeVector ret = (cPtr == IntPtr.Zero) ? null : new BrimetoMultiTrackCheckIdModeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
