namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class CorrectionDataReceivedUpdateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public CorrectionDataReceivedUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(CorrectionDataReceivedUpdateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(CorrectionDataReceivedUpdateProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(CorrectionDataReceivedUpdateProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(CorrectionDataReceivedUpdateProxy obj) {
    return getCPtr(obj);
  }

  ~CorrectionDataReceivedUpdateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_CorrectionDataReceivedUpdateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual uint getReceivedBytes() {
    uint ret = global::App.Gnss.NativeBindings.CorrectionDataReceivedUpdateProxy_getReceivedBytes(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
