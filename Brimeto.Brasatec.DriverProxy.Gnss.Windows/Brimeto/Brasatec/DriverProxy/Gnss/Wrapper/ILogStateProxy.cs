/*
 * Wraps a native log-info object that reports a log activity state. The constructor splits one
 * native pointer between the base, which gets it upcast, and swigCPtr here; Dispose releases this
 * level first and then calls the base.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;
  
  public class ILogStateProxy : ILogInfoProxy {
    private HandleRef swigCPtr;
    
    internal ILogStateProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogStateProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    internal static HandleRef GetHandle(ILogStateProxy obj) {
      return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILogStateProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            // The native delete runs only while the inherited swigCMemOwn flag is set; a wrapper
            // that does not own the object just drops the pointer.
            NativeBindings.delete_ILogStateProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool ret;
      if ((!(obj is ILogStateProxy)) || (obj == null)) { ret = false; } else
      ret = (long) ((ILogStateProxy)obj).swigCPtr.Handle.ToInt64() == (long) swigCPtr.Handle.ToInt64();
      return ret;
    }
    
    public override int GetHashCode() {
      return (int) swigCPtr.Handle.ToInt64();
    }
    
    public virtual LogActivityStateProxy getLogActivityState() {
      LogActivityStateProxy ret = (LogActivityStateProxy)NativeBindings.ILogStateProxy_getLogActivityState(swigCPtr);
      // The native value is cast to LogActivityStateProxy and returned only if no native error is
      // pending.
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

  }

}
