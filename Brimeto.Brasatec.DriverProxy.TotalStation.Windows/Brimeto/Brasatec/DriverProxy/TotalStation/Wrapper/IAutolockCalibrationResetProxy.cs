namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IAutolockCalibrationResetProxy : ICalibrationContainerProxy {
  private HandleRef swigCPtr;

  public IAutolockCalibrationResetProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IAutolockCalibrationResetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IAutolockCalibrationResetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IAutolockCalibrationResetProxy obj) {
    return getCPtr(obj);
  }

  ~IAutolockCalibrationResetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IAutolockCalibrationResetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public static IAutolockCalibrationResetProxy getAutolockCalibrationReset(ICalibrationContainerProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IAutolockCalibrationResetProxy_getAutolockCalibrationReset(ICalibrationContainerProxy.getCPtr(p0));
    IAutolockCalibrationResetProxy ret = (cPtr == IntPtr.Zero) ? null : new IAutolockCalibrationResetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
