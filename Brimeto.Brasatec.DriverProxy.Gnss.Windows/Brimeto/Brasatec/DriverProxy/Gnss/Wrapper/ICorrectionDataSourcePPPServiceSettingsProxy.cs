namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class ICorrectionDataSourcePPPServiceSettingsProxy : ICorrectionDataSourceProxy {
  private HandleRef swigCPtr;

  public ICorrectionDataSourcePPPServiceSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.ICorrectionDataSourcePPPServiceSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICorrectionDataSourcePPPServiceSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ICorrectionDataSourcePPPServiceSettingsProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(ICorrectionDataSourcePPPServiceSettingsProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(ICorrectionDataSourcePPPServiceSettingsProxy obj) {
    return getCPtr(obj);
  }

  ~ICorrectionDataSourcePPPServiceSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_ICorrectionDataSourcePPPServiceSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual string getName() {
    string ret = global::App.Gnss.NativeBindings.ICorrectionDataSourcePPPServiceSettingsProxy_getName(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setName(string p0) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourcePPPServiceSettingsProxy_setName(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

}

}
