namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class ISearchParameterAbsoluteAnglesProxy : ISearchParameterProxy {
  private HandleRef swigCPtr;

  public ISearchParameterAbsoluteAnglesProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_ISearchParameterAbsoluteAnglesProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ISearchParameterAbsoluteAnglesProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ISearchParameterAbsoluteAnglesProxy obj) {
    return getCPtr(obj);
  }

  ~ISearchParameterAbsoluteAnglesProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ISearchParameterAbsoluteAnglesProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual double getHorizontalStartAngle() {
    double ret = NativeBindings.CSharp_ISearchParameterAbsoluteAnglesProxy_getHorizontalStartAngle(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getHorizontalStopAngle() {
    double ret = NativeBindings.CSharp_ISearchParameterAbsoluteAnglesProxy_getHorizontalStopAngle(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVerticalAngle() {
    double ret = NativeBindings.CSharp_ISearchParameterAbsoluteAnglesProxy_getVerticalAngle(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setHorizontalStartAngle(double p0) {
    NativeBindings.CSharp_ISearchParameterAbsoluteAnglesProxy_setHorizontalStartAngle(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setHorizontalStopAngle(double p0) {
    NativeBindings.CSharp_ISearchParameterAbsoluteAnglesProxy_setHorizontalStopAngle(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setVerticalAngle(double p0) {
    NativeBindings.CSharp_ISearchParameterAbsoluteAnglesProxy_setVerticalAngle(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
