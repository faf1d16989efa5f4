/*
 * Wraps a native log-info object that reports a session state. Native calls go through swigCPtr,
 * while ILogInfoProxy holds the upcast pointer, and the inherited swigCMemOwn flag decides whether
 * Dispose deletes the native object.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;
  
  public class ILogSessionStateProxy : ILogInfoProxy {
    private HandleRef swigCPtr;
    
    /// <summary>
    /// HandleRef ties the pointer to this wrapper so the wrapper is not collected while a native
    /// call that uses it is running.
    /// </summary>
    internal ILogSessionStateProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogSessionStateProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    internal static HandleRef GetHandle(ILogSessionStateProxy obj) {
      // A null wrapper maps to a zero handle, so native code receives a null pointer.
      return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILogSessionStateProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogSessionStateProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool ret;
      if ((!(obj is ILogSessionStateProxy)) || (obj == null)) { ret = false; } else
      ret = (long) ((ILogSessionStateProxy)obj).swigCPtr.Handle.ToInt64() == (long) swigCPtr.Handle.ToInt64();
      return ret;
    }
    
    public override int GetHashCode() {
      return (int) swigCPtr.Handle.ToInt64();
    }
    
    public virtual SessionStateProxy getSessionState() {
      // The native result is cast to SessionStateProxy; a pending native error is rethrown before
      // it is returned.
      SessionStateProxy ret = (SessionStateProxy)NativeBindings.ILogSessionStateProxy_getSessionState(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

  }

}
