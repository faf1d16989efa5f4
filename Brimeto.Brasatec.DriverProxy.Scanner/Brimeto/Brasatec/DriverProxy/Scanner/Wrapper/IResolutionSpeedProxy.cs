namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

public class IResolutionSpeedProxy : IScanResolutionProxy {
  private HandleRef swigCPtr;

  public IResolutionSpeedProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::Metadata.NativeScanner.IResolutionSpeedProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IResolutionSpeedProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IResolutionSpeedProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::Metadata.NativeScanner.delete_IResolutionSpeedProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual double getFrequency() {
    double ret = global::Metadata.NativeScanner.IResolutionSpeedProxy_getFrequency(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual void setFrequency(double frequency) {
    global::Metadata.NativeScanner.IResolutionSpeedProxy_setFrequency(swigCPtr, frequency);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual double getFrequencyMin() {
    double ret = global::Metadata.NativeScanner.IResolutionSpeedProxy_getFrequencyMin(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual double getFrequencyMax() {
    double ret = global::Metadata.NativeScanner.IResolutionSpeedProxy_getFrequencyMax(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual double getVerticalSpeed() {
    double ret = global::Metadata.NativeScanner.IResolutionSpeedProxy_getVerticalSpeed(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual void setVerticalSpeed(double verticalSpeed) {
    global::Metadata.NativeScanner.IResolutionSpeedProxy_setVerticalSpeed(swigCPtr, verticalSpeed);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual double getVerticalSpeedMin() {
    double ret = global::Metadata.NativeScanner.IResolutionSpeedProxy_getVerticalSpeedMin(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual double getVerticalSpeedMax() {
    double ret = global::Metadata.NativeScanner.IResolutionSpeedProxy_getVerticalSpeedMax(swigCPtr);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

}

}
