/*
 * Wraps a native log-info object that reports a count of static epochs as an unsigned 32-bit
 * value. Lifetime and equality follow the shared wrapper pattern: owned objects are deleted once
 * on Dispose or finalization, and wrappers match by native address.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using App.Gnss;
  
  public class ILogStaticEpochsProxy : ILogInfoProxy {
    private HandleRef swigCPtr;
    
    internal ILogStaticEpochsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogStaticEpochsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
      swigCPtr = new HandleRef(this, cPtr);
    }
    
    /// <summary>
    /// Callers passing null get a zero handle rather than an exception, so the native side sees a
    /// null pointer.
    /// </summary>
    internal static HandleRef GetHandle(ILogStaticEpochsProxy obj) {
      return ((obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr);
    }
    
    ~ILogStaticEpochsProxy() {
      Dispose();
    }
    
    public override void Dispose() {
      lock(this) {
        if (swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogStaticEpochsProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
    }
    
    public override bool Equals(object obj) {
      bool ret;
      if ((!(obj is ILogStaticEpochsProxy)) || (obj == null)) { ret = false; } else
      ret = (long) ((ILogStaticEpochsProxy)obj).swigCPtr.Handle.ToInt64() == (long) swigCPtr.Handle.ToInt64();
      return ret;
    }
    
    public override int GetHashCode() {
      return (int) swigCPtr.Handle.ToInt64();
    }
    
    public virtual uint getEpochs() {
      // The count is returned as uint; a pending native error is thrown in its place.
      uint ret = NativeBindings.ILogStaticEpochsProxy_getEpochs(swigCPtr);
      if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
      return ret;
    }

  }

}
