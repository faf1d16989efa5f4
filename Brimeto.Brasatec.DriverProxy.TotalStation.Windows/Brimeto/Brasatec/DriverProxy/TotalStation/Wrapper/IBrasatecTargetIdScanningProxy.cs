namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecTargetIdScanningProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecTargetIdScanningProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecTargetIdScanningProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecTargetIdScanningProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecTargetIdScanningProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecTargetIdScanningProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual int scanTargetId() {
    int ret = NativeBindings.CSharp_IBrasatecTargetIdScanningProxy_scanTargetId(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IBrasatecTargetIdScanningProxy getTargetIdScanning(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecTargetIdScanningProxy_getTargetIdScanning(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecTargetIdScanningProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecTargetIdScanningProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
