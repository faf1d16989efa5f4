namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class IResolutionSpatialProxy : IScanResolutionProxy {
  private HandleRef swigCPtr;

  public IResolutionSpatialProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::Metadata.NativeScanner.IResolutionSpatialProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IResolutionSpatialProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IResolutionSpatialProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::Metadata.NativeScanner.delete_IResolutionSpatialProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual double getIntervalInMeter() {
    double ret = global::Metadata.NativeScanner.IResolutionSpatialProxy_getIntervalInMeter(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual void setIntervalInMeter(double intervalInMeter) {
    global::Metadata.NativeScanner.IResolutionSpatialProxy_setIntervalInMeter(swigCPtr, intervalInMeter);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual double getResolutionMin() {
    double ret = global::Metadata.NativeScanner.IResolutionSpatialProxy_getResolutionMin(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual double getResolutionMax() {
    double ret = global::Metadata.NativeScanner.IResolutionSpatialProxy_getResolutionMax(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

}

}
