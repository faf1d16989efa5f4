namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class DatumRtcmGridResidualsUpdateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public DatumRtcmGridResidualsUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(DatumRtcmGridResidualsUpdateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  internal static HandleRef GetCPtr(DatumRtcmGridResidualsUpdateProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandle(DatumRtcmGridResidualsUpdateProxy obj) {
    return getCPtr(obj);
  }

  internal static HandleRef GetHandleRef(DatumRtcmGridResidualsUpdateProxy obj) {
    return getCPtr(obj);
  }

  ~DatumRtcmGridResidualsUpdateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_DatumRtcmGridResidualsUpdateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public virtual IDatumRtcmGridResidualsProxy getDatumRTCMGridResiduals() {
    IntPtr cPtr = global::App.Gnss.NativeBindings.DatumRtcmGridResidualsUpdateProxy_getDatumRTCMGridResiduals(swigCPtr);
    IDatumRtcmGridResidualsProxy ret = (cPtr == IntPtr.Zero) ? null : new IDatumRtcmGridResidualsProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
