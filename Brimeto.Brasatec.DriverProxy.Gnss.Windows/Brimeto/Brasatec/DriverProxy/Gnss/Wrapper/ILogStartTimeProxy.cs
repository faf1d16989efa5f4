/*
 * Wraps a native log-info object that reports a start time as a long. Like the other log-info
 * wrappers, it frees the native object only when owned and compares instances by the native
 * address held in swigCPtr.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;
  
  public class ILogStartTimeProxy : ILogInfoProxy {
    private HandleRef swigCPtr;
    
    internal ILogStartTimeProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogStartTimeProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    internal static HandleRef GetHandle(ILogStartTimeProxy obj) {
      return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILogStartTimeProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogStartTimeProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool ret;
      // The is test already rejects null; two wrappers at the same address, say 0x3000, compare
      // equal, as do two disposed ones, whose handles are both zero.
      if ((!(obj is ILogStartTimeProxy)) || (obj == null)) { ret = false; } else
      ret = (long) ((ILogStartTimeProxy)obj).swigCPtr.Handle.ToInt64() == (long) swigCPtr.Handle.ToInt64();
      return ret;
    }
    
    public override int GetHashCode() {
      return (int) swigCPtr.Handle.ToInt64();
    }
    
    public virtual long getStartTime() {
      long ret = NativeBindings.ILogStartTimeProxy_getStartTime(swigCPtr);
      // A start time read before a pending native error is discarded when that error is rethrown.
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

  }

}
