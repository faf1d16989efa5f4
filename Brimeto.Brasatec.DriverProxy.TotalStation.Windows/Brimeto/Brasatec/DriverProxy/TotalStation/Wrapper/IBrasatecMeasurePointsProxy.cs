namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecMeasurePointsProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecMeasurePointsProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecMeasurePointsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecMeasurePointsProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecMeasurePointsProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecMeasurePointsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual void cancelMeasure() {
    NativeBindings.CSharp_IBrasatecMeasurePointsProxy_cancelMeasure(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual IMeasurementParameterProxy createMeasurementParameter(MeasurementParameterTypeProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecMeasurePointsProxy_createMeasurementParameter(swigCPtr, (int)p0);
    IMeasurementParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new IMeasurementParameterProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual MeasurementParameterTypeVector listSupportedMeasurementParameterTypes() {
    MeasurementParameterTypeVector ret = NativeBindings.CSharp_IBrasatecMeasurePointsProxy_listSupportedMeasurementParameterTypes(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void measure(MeasurementParameterVector p0) {
    NativeBindings.CSharp_IBrasatecMeasurePointsProxy_measure(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addDataListener(IDataListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecMeasurePointsProxy_addDataListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addMeasurementStateChangedListener(IMeasurementStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecMeasurePointsProxy_addMeasurementStateChangedListener(swigCPtr, IMeasurementStateChangedListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeDataListener(IDataListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecMeasurePointsProxy_removeDataListener(swigCPtr, listener);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeMeasurementStateChangedListener(IMeasurementStateChangedListenerProxy listener) {
    NativeBindings.CSharp_IBrasatecMeasurePointsProxy_removeMeasurementStateChangedListener(swigCPtr, IMeasurementStateChangedListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecMeasurePointsProxy getBrasatecMeasurePoints(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecMeasurePointsProxy_getBrasatecMeasurePoints(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecMeasurePointsProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecMeasurePointsProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
