namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IDisplayElementBitmapProxy : IDisplayElementProxy {
  private HandleRef swigCPtr;

  public IDisplayElementBitmapProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IDisplayElementBitmapProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IDisplayElementBitmapProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IDisplayElementBitmapProxy obj) {
    return getCPtr(obj);
  }

  ~IDisplayElementBitmapProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IDisplayElementBitmapProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual PointProxy getStartPoint() {
    PointProxy ret = NativeBindings.CSharp_IDisplayElementBitmapProxy_getStartPoint(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setStartPoint(PointProxy startPoint) {
    NativeBindings.CSharp_IDisplayElementBitmapProxy_setStartPoint(swigCPtr, startPoint);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual int getMaxBitmapWidth() {
    int ret = NativeBindings.CSharp_IDisplayElementBitmapProxy_getMaxBitmapWidth(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getMaxBitmapHeight() {
    int ret = NativeBindings.CSharp_IDisplayElementBitmapProxy_getMaxBitmapHeight(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
