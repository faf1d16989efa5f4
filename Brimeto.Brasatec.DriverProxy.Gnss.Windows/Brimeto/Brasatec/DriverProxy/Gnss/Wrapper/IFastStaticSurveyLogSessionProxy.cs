/*
 * Drives a native fast-static survey log session from managed code by forwarding requests to
 * start, cancel and store a measurement. Each request passes this session's native pointer and the
 * native pointer of the given log settings to NativeBindings, then rethrows any exception the
 * native side left pending. The base ISurveyLogSessionProxy receives the upcast pointer. Dispose
 * deletes the native session only when this wrapper owns it, then calls the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IFastStaticSurveyLogSessionProxy : ISurveyLogSessionProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// cMemoryOwn decides whether Dispose or the finalizer deletes the native session; false leaves
  /// deletion to whoever owns the native object.
  /// </summary>
  internal IFastStaticSurveyLogSessionProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IFastStaticSurveyLogSessionProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IFastStaticSurveyLogSessionProxy obj) {
    return (obj != null) ? obj.swigCPtr : new HandleRef(null, IntPtr.Zero);
  }

  ~IFastStaticSurveyLogSessionProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IFastStaticSurveyLogSessionProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IFastStaticSurveyLogSessionProxy) {
      equal = (((IFastStaticSurveyLogSessionProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void startMeasurement(LogSettingsProxy measureLogSettings) {
    NativeBindings.IFastStaticSurveyLogSessionProxy_startMeasurement(swigCPtr, LogSettingsProxy.GetCPtr(measureLogSettings));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void cancelMeasurement(LogSettingsProxy measureLogSettings) {
    NativeBindings.IFastStaticSurveyLogSessionProxy_cancelMeasurement(swigCPtr, LogSettingsProxy.GetCPtr(measureLogSettings));
    // The wrapper adds no check on the order of start, cancel and store, so any such rule is left
    // to the native session.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void storeMeasurement(LogSettingsProxy measureLogSettings) {
    NativeBindings.IFastStaticSurveyLogSessionProxy_storeMeasurement(swigCPtr, LogSettingsProxy.GetCPtr(measureLogSettings));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
