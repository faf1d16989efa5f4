namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecHorizontalAngleAdjustmentProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecHorizontalAngleAdjustmentProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecHorizontalAngleAdjustmentProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecHorizontalAngleAdjustmentProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecHorizontalAngleAdjustmentProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecHorizontalAngleAdjustmentProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual double getHorizontalAngleOffset() {
    double ret = NativeBindings.CSharp_IBrasatecHorizontalAngleAdjustmentProxy_getHorizontalAngleOffset(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setHorizontalAngleOffset(double p0) {
    NativeBindings.CSharp_IBrasatecHorizontalAngleAdjustmentProxy_setHorizontalAngleOffset(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecHorizontalAngleAdjustmentProxy getBrasatecHorizontalAngleAdjustment(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecHorizontalAngleAdjustmentProxy_getBrasatecHorizontalAngleAdjustment(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecHorizontalAngleAdjustmentProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecHorizontalAngleAdjustmentProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
