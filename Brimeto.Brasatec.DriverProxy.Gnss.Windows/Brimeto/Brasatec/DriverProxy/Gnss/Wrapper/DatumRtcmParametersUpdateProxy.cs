namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class DatumRtcmParametersUpdateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public DatumRtcmParametersUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(DatumRtcmParametersUpdateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(DatumRtcmParametersUpdateProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(DatumRtcmParametersUpdateProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(DatumRtcmParametersUpdateProxy obj) {
    return getCPtr(obj);
  }

  ~DatumRtcmParametersUpdateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_DatumRtcmParametersUpdateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual IDatumRtcmParametersProxy getDatumRTCMParameters() {
    IntPtr cPtr = global::App.Gnss.NativeBindings.DatumRtcmParametersUpdateProxy_getDatumRTCMParameters(swigCPtr);
    IDatumRtcmParametersProxy ret = (cPtr == IntPtr.Zero) ? null : new IDatumRtcmParametersProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
