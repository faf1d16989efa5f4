namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecIdleDataProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecIdleDataProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecIdleDataProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecIdleDataProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecIdleDataProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecIdleDataProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual void startStreamingIdleData() {
    NativeBindings.CSharp_IBrasatecIdleDataProxy_startStreamingIdleData(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void stopStreamingIdleData() {
    NativeBindings.CSharp_IBrasatecIdleDataProxy_stopStreamingIdleData(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addIdleDataChangedListener(IIdleDataChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecIdleDataProxy_addIdleDataChangedListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeIdleDataChangedListener(IIdleDataChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecIdleDataProxy_removeIdleDataChangedListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecIdleDataProxy getBrasatecIdleData(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecIdleDataProxy_getBrasatecIdleData(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecIdleDataProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecIdleDataProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
