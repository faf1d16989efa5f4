/*
 * Wraps a native log object and reads three unsigned time values from it through NativeBindings.
 * The constructor gives the base class an upcast pointer and keeps the original pointer for its
 * own calls. Dispose deletes the native object only if this wrapper owns it, and the finalizer
 * takes the same path.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILogTimeFastStaticProxy : ILogInfoProxy {
  /// <summary>
  /// HandleRef keeps this wrapper reachable while a native call that uses the pointer is running.
  /// </summary>
  private HandleRef swigCPtr;
  internal ILogTimeFastStaticProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.SWIGILogTimeFastStaticProxyUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ILogTimeFastStaticProxy obj) {
    if (obj != null)
      return obj.swigCPtr;
    else
      return new HandleRef(null, IntPtr.Zero);
  }

  ~ILogTimeFastStaticProxy() {
    Dispose();
  }

  override public void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != System.IntPtr.Zero) {
        if (swigCMemOwn) {
          // Ownership is cleared before the delete, so a repeated Dispose never deletes the native
          // object twice.
          swigCMemOwn = false;
          NativeBindings.delete_ILogTimeFastStaticProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ILogTimeFastStaticProxy)
      equal = (swigCPtr.Handle == ((ILogTimeFastStaticProxy)obj).swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // Hashes the handle, which matches Equals comparing handles.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual uint getTime4SV() {
    uint ret = NativeBindings.ILogTimeFastStaticProxy_getTime4SV(swigCPtr);
    // A native error is left pending by the call; it is rethrown here and the returned value is
    // dropped.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual uint getTime5SV() {
    uint ret = NativeBindings.ILogTimeFastStaticProxy_getTime5SV(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual uint getTime6SV() {
    uint ret = NativeBindings.ILogTimeFastStaticProxy_getTime6SV(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
