namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class ITargetProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ITargetProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ITargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ITargetProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(ITargetProxy obj) {
    return getCPtr(obj);
  }

  ~ITargetProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ITargetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual IGreenHighPowerLaserTargetProxy getGreenHighPowerLaserTarget() {
    IGreenHighPowerLaserTargetProxy ret = NativeBindings.CSharp_ITargetProxy_getGreenHighPowerLaserTarget(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual ILaserPointerAdvancedTargetProxy getLaserPointerAdvancedTarget() {
    IntPtr cPtr = NativeBindings.CSharp_ITargetProxy_getLaserPointerAdvancedTarget(swigCPtr);
    ILaserPointerAdvancedTargetProxy ret = (cPtr == IntPtr.Zero) ? null : new ILaserPointerAdvancedTargetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IPrism360DegreeTargetProxy getPrism360DegreeTarget() {
    IntPtr cPtr = NativeBindings.CSharp_ITargetProxy_getPrism360DegreeTarget(swigCPtr);
    IPrism360DegreeTargetProxy ret = (cPtr == IntPtr.Zero) ? null : new IPrism360DegreeTargetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IPrismAdvancedTargetProxy getPrismAdvancedTarget() {
    IntPtr cPtr = NativeBindings.CSharp_ITargetProxy_getPrismAdvancedTarget(swigCPtr);
    IPrismAdvancedTargetProxy ret = (cPtr == IntPtr.Zero) ? null : new IPrismAdvancedTargetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IPrismIdTargetProxy getPrismIdTarget() {
    IntPtr cPtr = NativeBindings.CSharp_ITargetProxy_getPrismIdTarget(swigCPtr);
    IPrismIdTargetProxy ret = (cPtr == IntPtr.Zero) ? null : new IPrismIdTargetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual IPrismWithSizeTargetProxy getPrismWithSizeTarget() {
    IntPtr cPtr = NativeBindings.CSharp_ITargetProxy_getPrismWithSizeTarget(swigCPtr);
    IPrismWithSizeTargetProxy ret = (cPtr == IntPtr.Zero) ? null : new IPrismWithSizeTargetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TargetTypeProxy getTargetType() {
    TargetTypeProxy ret = (TargetTypeProxy)NativeBindings.CSharp_ITargetProxy_getTargetType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IBrimeto360TargetProxy getBrimeto360Target(ITargetProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_ITargetProxy_getBrimeto360Target(ITargetProxy.getCPtr(p0));
    IBrimeto360TargetProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrimeto360TargetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IBrimetoMultiTrackMachineControlSwitchToTargetProxy getBrimetoMultiTrackMachineControlSwitchToTarget(ITargetProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_ITargetProxy_getBrimetoMultiTrackMachineControlSwitchToTarget(ITargetProxy.getCPtr(p0));
    IBrimetoMultiTrackMachineControlSwitchToTargetProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrimetoMultiTrackMachineControlSwitchToTargetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IBrimetoMultiTrackTargetProxy getBrimetoMultiTrackTarget(ITargetProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_ITargetProxy_getBrimetoMultiTrackTarget(ITargetProxy.getCPtr(p0));
    IBrimetoMultiTrackTargetProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrimetoMultiTrackTargetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IDirectReflexAdvancedTargetProxy getDirectReflexAdvancedTarget(ITargetProxy p0) {
    IDirectReflexAdvancedTargetProxy ret = NativeBindings.CSharp_ITargetProxy_getDirectReflexAdvancedTarget(ITargetProxy.getCPtr(p0));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IDirectReflexHighPowerLaserTargetProxy getDirectReflexHighPowerLaserTarget(ITargetProxy p0) {
    IDirectReflexHighPowerLaserTargetProxy ret = NativeBindings.CSharp_ITargetProxy_getDirectReflexHighPowerLaserTarget(ITargetProxy.getCPtr(p0));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IDirectReflexTargetProxy getDirectReflexTarget(ITargetProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_ITargetProxy_getDirectReflexTarget(ITargetProxy.getCPtr(p0));
    IDirectReflexTargetProxy ret = (cPtr == IntPtr.Zero) ? null : new IDirectReflexTargetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
