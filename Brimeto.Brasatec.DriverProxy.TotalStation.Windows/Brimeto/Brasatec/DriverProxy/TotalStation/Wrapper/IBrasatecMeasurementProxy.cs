namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecMeasurementProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecMeasurementProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecMeasurementProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecMeasurementProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecMeasurementProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecMeasurementProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual void cancelMeasure() {
    NativeBindings.CSharp_IBrasatecMeasurementProxy_cancelMeasure(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual IMeasurementParameterProxy createMeasurementParameter(MeasurementParameterTypeProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecMeasurementProxy_createMeasurementParameter(swigCPtr, (int)p0);
    IMeasurementParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new IMeasurementParameterProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TSObservationContainerProxy getLastMeasurementData() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecMeasurementProxy_getLastMeasurementData(swigCPtr);
    TSObservationContainerProxy ret = (cPtr == IntPtr.Zero) ? null : new TSObservationContainerProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual MeasurementParameterTypeVector listSupportedMeasurementParameterTypes(MeasurementTypeProxy p0) {
    MeasurementParameterTypeVector ret = NativeBindings.CSharp_IBrasatecMeasurementProxy_listSupportedMeasurementParameterTypes(swigCPtr, (int)p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual MeasurementTypeVector listSupportedMeasurementTypes() {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecMeasurementProxy_listSupportedMeasurementTypes(swigCPtr);
    MeasurementTypeVector ret = (cPtr == IntPtr.Zero) ? null : new MeasurementTypeVector(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TSObservationContainerProxy measure(MeasurementSettingsProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecMeasurementProxy_measure(swigCPtr, p0);
    TSObservationContainerProxy ret = (cPtr == IntPtr.Zero) ? null : new TSObservationContainerProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void addMeasurementStateChangedListener(IMeasurementStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecMeasurementProxy_addMeasurementStateChangedListener(swigCPtr, IMeasurementStateChangedListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeMeasurementStateChangedListener(IMeasurementStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecMeasurementProxy_removeMeasurementStateChangedListener(swigCPtr, IMeasurementStateChangedListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecMeasurementProxy getBrasatecMeasurement(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecMeasurementProxy_getBrasatecMeasurement(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecMeasurementProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecMeasurementProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
