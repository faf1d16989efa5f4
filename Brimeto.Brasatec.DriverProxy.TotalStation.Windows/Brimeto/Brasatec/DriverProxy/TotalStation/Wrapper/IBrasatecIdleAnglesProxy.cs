namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecIdleAnglesProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecIdleAnglesProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecIdleAnglesProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecIdleAnglesProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecIdleAnglesProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecIdleAnglesProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual SphericalAnglesProxy getIdleAngles() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecIdleAnglesProxy_getIdleAngles(swigCPtr);
    SphericalAnglesProxy ret = (cPtr == IntPtr.Zero) ? null : new SphericalAnglesProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void startStreamingIdleAngles() {
    NativeBindings.CSharp_IBrasatecIdleAnglesProxy_startStreamingIdleAngles(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void stopStreamingIdleAngles() {
    NativeBindings.CSharp_IBrasatecIdleAnglesProxy_stopStreamingIdleAngles(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addIdleAnglesChangedListener(IIdleAnglesChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecIdleAnglesProxy_addIdleAnglesChangedListener(swigCPtr, IIdleAnglesChangedListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeIdleAnglesChangedListener(IIdleAnglesChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecIdleAnglesProxy_removeIdleAnglesChangedListener(swigCPtr, IIdleAnglesChangedListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecIdleAnglesProxy getBrasatecIdleAngles(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecIdleAnglesProxy_getBrasatecIdleAngles(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecIdleAnglesProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecIdleAnglesProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
