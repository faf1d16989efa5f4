namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using TotalStationCalibration;

public class IBrasatecMultiTargetSearchProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IBrasatecMultiTargetSearchProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecMultiTargetSearchProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(IBrasatecMultiTargetSearchProxy obj) {
    return getCPtr(obj);
  }

  ~IBrasatecMultiTargetSearchProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IBrasatecMultiTargetSearchProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual void addSearchObservationsListener(ISearchObservationsListenerProxy p0) {
    NativeBindings.CSharp_IBrasatecMultiTargetSearchProxy_addSearchObservationsListener(swigCPtr, ISearchObservationsListenerProxy.GetCPtr(p0));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addSearchProgressListener(ISearchProgressListenerProxy p0) {
    NativeBindings.CSharp_IBrasatecMultiTargetSearchProxy_addSearchProgressListener(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addSearchStateChangedListener(ISearchStateChangedListenerProxy p0) {
    NativeBindings.CSharp_IBrasatecMultiTargetSearchProxy_addSearchStateChangedListener(swigCPtr, ISearchStateChangedListenerProxy.GetCPtr(p0));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void cancelSearch() {
    NativeBindings.CSharp_IBrasatecMultiTargetSearchProxy_cancelSearch(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual ISearchParameterProxy createParameter(SearchParameterTypeProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecMultiTargetSearchProxy_createParameter(swigCPtr, (int)p0);
    ISearchParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new ISearchParameterProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual SearchParameterTypeVector listSupportedSearchParameterTypes() {
    SearchParameterTypeVector ret = NativeBindings.CSharp_IBrasatecMultiTargetSearchProxy_listSupportedSearchParameterTypes(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void removeSearchObservationsListener(ISearchObservationsListenerProxy p0) {
    NativeBindings.CSharp_IBrasatecMultiTargetSearchProxy_removeSearchObservationsListener(swigCPtr, ISearchObservationsListenerProxy.GetCPtr(p0));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeSearchProgressListener(ISearchProgressListenerProxy p0) {
    NativeBindings.CSharp_IBrasatecMultiTargetSearchProxy_removeSearchProgressListener(swigCPtr, p0);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeSearchStateChangedListener(ISearchStateChangedListenerProxy p0) {
    NativeBindings.CSharp_IBrasatecMultiTargetSearchProxy_removeSearchStateChangedListener(swigCPtr, ISearchStateChangedListenerProxy.GetCPtr(p0));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void search(SearchParameterVector p0) {
    NativeBindings.CSharp_IBrasatecMultiTargetSearchProxy_search(swigCPtr, SearchParameterVector.getCPtr(p0));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public static IBrasatecMultiTargetSearchProxy getBrasatecMultiTargetSearch(IBrasatecInterfaceProxy p0) {
    IntPtr cPtr = NativeBindings.CSharp_IBrasatecMultiTargetSearchProxy_getBrasatecMultiTargetSearch(IBrasatecInterfaceProxy.getCPtr(p0));
    IBrasatecMultiTargetSearchProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecMultiTargetSearchProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
