namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IDisplayElementTextProxy : IDisplayElementProxy {
  private HandleRef swigCPtr;

  public IDisplayElementTextProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IDisplayElementTextProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IDisplayElementTextProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IDisplayElementTextProxy obj) {
    return getCPtr(obj);
  }

  ~IDisplayElementTextProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IDisplayElementTextProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual PointProxy getStartPoint() {
    PointProxy ret = NativeBindings.CSharp_IDisplayElementTextProxy_getStartPoint(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setStartPoint(PointProxy startPoint) {
    NativeBindings.CSharp_IDisplayElementTextProxy_setStartPoint(swigCPtr, startPoint);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual string getText() {
    string ret = NativeBindings.CSharp_IDisplayElementTextProxy_getText(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setText(string text) {
    NativeBindings.CSharp_IDisplayElementTextProxy_setText(swigCPtr, text);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
