namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecTiltProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecTiltProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecTiltProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecTiltProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecTiltProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecTiltProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual LevelTiltProxy getTilt() {
    LevelTiltProxy ret = NativeBindings.CSharp_IBrasatecTiltProxy_getTilt(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TiltStateVector listSupportedTiltStates() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecTiltProxy_listSupportedTiltStates(swigCPtr);
    TiltStateVector ret = (cPtr == IntPtr.Zero) ? null : new TiltStateVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void startStreamingTiltValues() {
    NativeBindings.CSharp_IBrasatecTiltProxy_startStreamingTiltValues(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void stopStreamingTiltValues() {
    NativeBindings.CSharp_IBrasatecTiltProxy_stopStreamingTiltValues(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addTiltChangedListener(ITiltChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecTiltProxy_addTiltChangedListener(swigCPtr, ITiltChangedListenerProxy.getCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addTiltStateChangedListener(ITiltStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecTiltProxy_addTiltStateChangedListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeTiltChangedListener(ITiltChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecTiltProxy_removeTiltChangedListener(swigCPtr, ITiltChangedListenerProxy.getCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeTiltStateChangedListener(ITiltStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecTiltProxy_removeTiltStateChangedListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecTiltProxy getBrasatecTilt(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecTiltProxy_getBrasatecTilt(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecTiltProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecTiltProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
