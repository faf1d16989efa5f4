namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class ISearchParameterRelativeAnglesProxy : ISearchParameterProxy {
  private HandleRef swigCPtr;

  public ISearchParameterRelativeAnglesProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_ISearchParameterRelativeAnglesProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ISearchParameterRelativeAnglesProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ISearchParameterRelativeAnglesProxy obj) {
    return getCPtr(obj);
  }

  ~ISearchParameterRelativeAnglesProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ISearchParameterRelativeAnglesProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual double getHorizontalAngle() {
    double ret = NativeBindings.CSharp_ISearchParameterRelativeAnglesProxy_getHorizontalAngle(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getHorizontalAngleMaximum() {
    double ret = NativeBindings.CSharp_ISearchParameterRelativeAnglesProxy_getHorizontalAngleMaximum(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getHorizontalAngleMinimum() {
    double ret = NativeBindings.CSharp_ISearchParameterRelativeAnglesProxy_getHorizontalAngleMinimum(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVerticalAngle() {
    double ret = NativeBindings.CSharp_ISearchParameterRelativeAnglesProxy_getVerticalAngle(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVerticalAngleMaximum() {
    double ret = NativeBindings.CSharp_ISearchParameterRelativeAnglesProxy_getVerticalAngleMaximum(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getVerticalAngleMinimum() {
    double ret = NativeBindings.CSharp_ISearchParameterRelativeAnglesProxy_getVerticalAngleMinimum(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setHorizontalAngle(double p0) {
    NativeBindings.CSharp_ISearchParameterRelativeAnglesProxy_setHorizontalAngle(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setVerticalAngle(double p0) {
    NativeBindings.CSharp_ISearchParameterRelativeAnglesProxy_setVerticalAngle(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
