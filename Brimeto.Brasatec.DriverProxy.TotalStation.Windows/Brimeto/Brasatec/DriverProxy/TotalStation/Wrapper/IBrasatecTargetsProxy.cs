namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecTargetsProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecTargetsProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecTargetsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecTargetsProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecTargetsProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecTargetsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual ITargetProxy createTarget(TargetTypeProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecTargetsProxy_createTarget(swigCPtr, (int)p0);
    ITargetProxy ret = (cPtr == IntPtr.Zero) ? null : new ITargetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual ITargetProxy getCurrentTarget() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecTargetsProxy_getCurrentTarget(swigCPtr);
    ITargetProxy ret = (cPtr == IntPtr.Zero) ? null : new ITargetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TargetTypeVector listSupportedTargetTypes() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecTargetsProxy_listSupportedTargetTypes(swigCPtr);
    TargetTypeVector ret = (cPtr == IntPtr.Zero) ? null : new TargetTypeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setTarget(ITargetProxy p0) {
    NativeBindings.CSharp_IBrasatecTargetsProxy_setTarget(swigCPtr, ITargetProxy.getCPtr(p0));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addTargetChangedListener(ITargetChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecTargetsProxy_addTargetChangedListener(swigCPtr, ITargetChangedListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeTargetChangedListener(ITargetChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecTargetsProxy_removeTargetChangedListener(swigCPtr, ITargetChangedListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecTargetsProxy getBrasatecTargets(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecTargetsProxy_getBrasatecTargets(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecTargetsProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecTargetsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
