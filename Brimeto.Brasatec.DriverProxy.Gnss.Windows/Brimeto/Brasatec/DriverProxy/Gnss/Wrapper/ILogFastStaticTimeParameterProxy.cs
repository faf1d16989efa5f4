/*
 * Exposes three unsigned time settings of a native fast-static log parameter, keyed by the names
 * Time4SV, Time5SV and Time6SV. Every getter and setter forwards to its own NativeBindings entry
 * on swigCPtr, then throws any exception the native side queued. The settings are independent
 * calls with no required order and no managed caching. Dispose frees native memory only when
 * owned, then chains to ILogParameterProxy.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ILogFastStaticTimeParameterProxy : ILogParameterProxy {
  private HandleRef swigCPtr;

  internal ILogFastStaticTimeParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogFastStaticTimeParameterProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  internal static HandleRef GetCPtr(ILogFastStaticTimeParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogFastStaticTimeParameterProxy() {
    Dispose();
  
  }

  public override void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogFastStaticTimeParameterProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
  }

  public override bool Equals(object obj) {
    ILogFastStaticTimeParameterProxy swig_el = obj as ILogFastStaticTimeParameterProxy;
    return (swig_el != null) ? (swigCPtr.Handle.ToInt64() == swig_el.swigCPtr.Handle.ToInt64()) : false;
  }
  
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  
  /// <summary>
  /// Reads the current native value each time. If the native call failed, the queued exception is
  /// thrown and the returned value is discarded.
  /// </summary>
  public virtual uint getTime4SV() {
    uint ret = NativeBindings.ILogFastStaticTimeParameterProxy_getTime4SV(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Writes through immediately. Since the parameter is a uint, only non-negative times reach the
  /// native setter.
  /// </summary>
  public virtual void setTime4SV(uint time) {
    NativeBindings.ILogFastStaticTimeParameterProxy_setTime4SV(swigCPtr, time);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual uint getTime5SV() {
    uint ret = NativeBindings.ILogFastStaticTimeParameterProxy_getTime5SV(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setTime5SV(uint time) {
    NativeBindings.ILogFastStaticTimeParameterProxy_setTime5SV(swigCPtr, time);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Follows the same call-then-check sequence as the other two getters, so a failure in one
  /// setting does not affect reading the others.
  /// </summary>
  public virtual uint getTime6SV() {
    uint ret = NativeBindings.ILogFastStaticTimeParameterProxy_getTime6SV(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setTime6SV(uint time) {
    NativeBindings.ILogFastStaticTimeParameterProxy_setTime6SV(swigCPtr, time);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
