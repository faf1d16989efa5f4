namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class ILaserFocusCalibrationProxy : ICalibrationContainerProxy {
  private HandleRef swigCPtr;

  public ILaserFocusCalibrationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_ILaserFocusCalibrationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ILaserFocusCalibrationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ILaserFocusCalibrationProxy obj) {
    return getCPtr(obj);
  }

  ~ILaserFocusCalibrationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ILaserFocusCalibrationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public static ILaserFocusCalibrationProxy getLaserFocusCalibration(ICalibrationContainerProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_ILaserFocusCalibrationProxy_getLaserFocusCalibration(ICalibrationContainerProxy.getCPtr(p0));
    ILaserFocusCalibrationProxy ret = (cPtr == IntPtr.Zero) ? null : new ILaserFocusCalibrationProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
