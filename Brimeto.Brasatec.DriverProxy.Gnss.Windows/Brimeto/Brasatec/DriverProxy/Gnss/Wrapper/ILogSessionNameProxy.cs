/*
 * Wraps a native log-info object that reports a session name. It keeps its own pointer beside the
 * upcast one held by ILogInfoProxy, deletes the native object on Dispose or finalization only if
 * it owns it, and compares wrappers by native address.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;
  
  public class ILogSessionNameProxy : ILogInfoProxy {
    private HandleRef swigCPtr;
    
    internal ILogSessionNameProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogSessionNameProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    internal static HandleRef GetHandle(ILogSessionNameProxy obj) {
      return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILogSessionNameProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            // Clearing the flag before the delete keeps a repeat Dispose, such as the finalizer's,
            // from deleting the object twice.
            swigCMemOwn = false;
            NativeBindings.delete_ILogSessionNameProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool ret;
      if ((!(obj is ILogSessionNameProxy)) || (obj == null)) { ret = false; } else
      ret = (long) ((ILogSessionNameProxy)obj).swigCPtr.Handle.ToInt64() == (long) swigCPtr.Handle.ToInt64();
      return ret;
    }
    
    public override int GetHashCode() {
      return (int) swigCPtr.Handle.ToInt64();
    }
    
    public virtual string getName() {
      string ret = NativeBindings.ILogSessionNameProxy_getName(swigCPtr);
      // Native errors are held as pending and rethrown here, so the returned name is discarded
      // when one is raised.
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

  }

}
