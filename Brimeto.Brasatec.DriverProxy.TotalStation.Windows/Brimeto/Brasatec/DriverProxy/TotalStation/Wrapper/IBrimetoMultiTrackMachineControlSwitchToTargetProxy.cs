namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrimetoMultiTrackMachineControlSwitchToTargetProxy : ITargetProxy {
  private HandleRef swigCPtr;

  public IBrimetoMultiTrackMachineControlSwitchToTargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IBrimetoMultiTrackMachineControlSwitchToTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrimetoMultiTrackMachineControlSwitchToTargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrimetoMultiTrackMachineControlSwitchToTargetProxy obj) {
    return getCPtr(obj);
  }

  ~IBrimetoMultiTrackMachineControlSwitchToTargetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrimetoMultiTrackMachineControlSwitchToTargetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual SphericalAnglesProxy getPosition() {
    IntPtr cPtr = NativeBindings.CSharp_IBrimetoMultiTrackMachineControlSwitchToTargetProxy_getPosition(swigCPtr);
    SphericalAnglesProxy ret = (cPtr == IntPtr.Zero) ? null : new SphericalAnglesProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setPosition(SphericalAnglesProxy position) {
    NativeBindings.CSharp_IBrimetoMultiTrackMachineControlSwitchToTargetProxy_setPosition(swigCPtr, SphericalAnglesProxy.getCPtr(position));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
