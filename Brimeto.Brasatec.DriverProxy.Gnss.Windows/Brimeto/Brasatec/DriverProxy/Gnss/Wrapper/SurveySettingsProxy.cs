namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class SurveySettingsProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public SurveySettingsProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(SurveySettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(SurveySettingsProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(SurveySettingsProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(SurveySettingsProxy obj) {
    return getCPtr(obj);
  }

  ~SurveySettingsProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_SurveySettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public SurveySettingsProxy(ILinkParameterProxy linkParameter, ICorrectionDataSourceProxy correctionDataSource) : this(global::App.Gnss.NativeBindings.new_SurveySettingsProxy(ILinkParameterProxy.GetCPtr(linkParameter), correctionDataSource), true) {
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addRTKFeatures(IRTKFeatureProxy p0) {
    global::App.Gnss.NativeBindings.SurveySettingsProxy_addRTKFeatures(swigCPtr, IRTKFeatureProxy.GetHandle(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

}

}
