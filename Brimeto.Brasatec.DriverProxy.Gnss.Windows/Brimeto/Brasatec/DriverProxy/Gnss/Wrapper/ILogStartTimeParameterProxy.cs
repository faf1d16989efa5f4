/*
 * Wraps a native log parameter holding a start time, which can be read and written as a long. It
 * derives from ILogParameterProxy rather than ILogInfoProxy but follows the same pattern: its own
 * pointer for calls, deletion only when owned, and equality by native address.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;
  
  public class ILogStartTimeParameterProxy : ILogParameterProxy {
    private HandleRef swigCPtr;
    
    internal ILogStartTimeParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogStartTimeParameterProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    internal static HandleRef GetHandle(ILogStartTimeParameterProxy obj) {
      return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILogStartTimeParameterProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogStartTimeParameterProxy(swigCPtr);
          }
          // With the handle zeroed, a second Dispose skips this block and only repeats the
          // finalizer suppression and base cleanup.
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool ret;
      if ((!(obj is ILogStartTimeParameterProxy)) || (obj == null)) { ret = false; } else
      ret = (long) ((ILogStartTimeParameterProxy)obj).swigCPtr.Handle.ToInt64() == (long) swigCPtr.Handle.ToInt64();
      return ret;
    }
    
    public override int GetHashCode() {
      // The cast keeps the address's low 32 bits, so 0x100000040 hashes to 0x40; equal handles
      // still hash alike, matching Equals.
      return (int) swigCPtr.Handle.ToInt64();
    }
    
    public virtual long getStartTime() {
      long ret = NativeBindings.ILogStartTimeParameterProxy_getStartTime(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

    public virtual void setStartTime(long startTime) {
      // startTime is passed to native code as is; any error recorded during the call is raised
      // after it returns.
      NativeBindings.ILogStartTimeParameterProxy_setStartTime(swigCPtr, startTime);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    }

  }

}
