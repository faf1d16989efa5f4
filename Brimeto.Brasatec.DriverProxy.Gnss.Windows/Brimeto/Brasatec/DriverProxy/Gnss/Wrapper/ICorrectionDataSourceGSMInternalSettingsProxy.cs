namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class ICorrectionDataSourceGSMInternalSettingsProxy : ICorrectionDataSourceProxy {
  private HandleRef swigCPtr;

  public ICorrectionDataSourceGSMInternalSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.ICorrectionDataSourceGSMInternalSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICorrectionDataSourceGSMInternalSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ICorrectionDataSourceGSMInternalSettingsProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(ICorrectionDataSourceGSMInternalSettingsProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(ICorrectionDataSourceGSMInternalSettingsProxy obj) {
    return getCPtr(obj);
  }

  ~ICorrectionDataSourceGSMInternalSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_ICorrectionDataSourceGSMInternalSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual CorrectionDataFormatProxy getDataFormat() {
    CorrectionDataFormatProxy ret = (CorrectionDataFormatProxy)global::App.Gnss.NativeBindings.ICorrectionDataSourceGSMInternalSettingsProxy_getDataFormat(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getDialCommand() {
    string ret = global::App.Gnss.NativeBindings.ICorrectionDataSourceGSMInternalSettingsProxy_getDialCommand(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getDialInitCommand() {
    string ret = global::App.Gnss.NativeBindings.ICorrectionDataSourceGSMInternalSettingsProxy_getDialInitCommand(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getDialInNumber() {
    string ret = global::App.Gnss.NativeBindings.ICorrectionDataSourceGSMInternalSettingsProxy_getDialInNumber(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setDataFormat(CorrectionDataFormatProxy p0) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceGSMInternalSettingsProxy_setDataFormat(swigCPtr, (int)p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setDialCommand(string p0) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceGSMInternalSettingsProxy_setDialCommand(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setDialInitCommand(string p0) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceGSMInternalSettingsProxy_setDialInitCommand(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setDialInNumber(string p0) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceGSMInternalSettingsProxy_setDialInNumber(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addDialInStatusListener(IDialInStatusListenerProxy listener) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceGSMInternalSettingsProxy_addDialInStatusListener(swigCPtr, IDialInStatusListenerProxy.GetCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeDialInStatusListener(IDialInStatusListenerProxy listener) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceGSMInternalSettingsProxy_removeDialInStatusListener(swigCPtr, IDialInStatusListenerProxy.GetCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

}

}
