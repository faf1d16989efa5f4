namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class ICorrectionDataSourceNTRIPSettingsProxy : ICorrectionDataSourceProxy {
  private HandleRef swigCPtr;

  public ICorrectionDataSourceNTRIPSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ICorrectionDataSourceNTRIPSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(ICorrectionDataSourceNTRIPSettingsProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(ICorrectionDataSourceNTRIPSettingsProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(ICorrectionDataSourceNTRIPSettingsProxy obj) {
    return getCPtr(obj);
  }

  ~ICorrectionDataSourceNTRIPSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_ICorrectionDataSourceNTRIPSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public virtual string getMountPoint() {
    string ret = global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_getMountPoint(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getPassword() {
    string ret = global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_getPassword(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getServerAddress() {
    string ret = global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_getServerAddress(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getServerPort() {
    int ret = global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_getServerPort(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getUser() {
    string ret = global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_getUser(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void removeMountPointRequestCallback() {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_removeMountPointRequestCallback(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setMountPoint(string p0) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_setMountPoint(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setMountPointRequestCallback(IMountPointRequestCallbackProxy p0) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_setMountPointRequestCallback(swigCPtr, IMountPointRequestCallbackProxy.GetCPtr(p0));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setPassword(string p0) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_setPassword(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setServerAddress(string p0) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_setServerAddress(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setServerPort(int p0) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_setServerPort(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setUser(string p0) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_setUser(swigCPtr, p0);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void addConnectionStateListener(IRTKConnectionStatusListenerProxy listener) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_addConnectionStateListener(swigCPtr, listener);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeConnectionStateListener(IRTKConnectionStatusListenerProxy listener) {
    global::App.Gnss.NativeBindings.ICorrectionDataSourceNTRIPSettingsProxy_removeConnectionStateListener(swigCPtr, listener);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

}

}
