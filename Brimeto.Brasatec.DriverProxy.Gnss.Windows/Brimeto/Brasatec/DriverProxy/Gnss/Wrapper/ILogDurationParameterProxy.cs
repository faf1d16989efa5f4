/*
 * Wraps a native log duration parameter and reads or writes its unsigned duration through
 * NativeBindings, checking for a pending native exception after each call. Lifetime follows the
 * shared pattern: the finalizer calls Dispose, which deletes the native object only when owned and
 * then disposes the ILogParameterProxy base.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ILogDurationParameterProxy : ILogParameterProxy {
  private HandleRef swigCPtr;

  internal ILogDurationParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogDurationParameterProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  /// <summary>
  /// A null argument yields a zero handle, so callers passing null hand the binding a null pointer
  /// instead of failing with a managed null dereference.
  /// </summary>
  internal static HandleRef GetCPtr(ILogDurationParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogDurationParameterProxy() {
    Dispose();
  
  }

  public override void Dispose() {
      lock(this) {
        // The native delete runs only while the handle is non-zero. Clearing swigCMemOwn before
        // the call means a repeat Dispose cannot delete twice.
        if(swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogDurationParameterProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
  }

  public override bool Equals(object obj) {
    ILogDurationParameterProxy swig_el = obj as ILogDurationParameterProxy;
    return (swig_el != null) ? (swigCPtr.Handle.ToInt64() == swig_el.swigCPtr.Handle.ToInt64()) : false;
  }
  
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  
  public virtual uint getDuration() {
    uint ret = NativeBindings.ILogDurationParameterProxy_getDuration(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The value is a uint, so negative durations cannot be expressed from this side; any other
  /// limits lie with the native code.
  /// </summary>
  public virtual void setDuration(uint duration) {
    NativeBindings.ILogDurationParameterProxy_setDuration(swigCPtr, duration);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
