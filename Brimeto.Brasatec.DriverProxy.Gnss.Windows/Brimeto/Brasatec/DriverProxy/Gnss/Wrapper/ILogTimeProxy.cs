/*
 * Wraps a native log object that holds one unsigned time value, which getTime reads through
 * NativeBindings. The base class receives an upcast pointer and this class keeps the original.
 * Dispose deletes the native object only when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILogTimeProxy : ILogInfoProxy {
  private HandleRef swigCPtr;
  internal ILogTimeProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.SWIGILogTimeProxyUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ILogTimeProxy obj) {
    if (obj != null)
      return obj.swigCPtr;
    else
      return new HandleRef(null, IntPtr.Zero);
  }

  ~ILogTimeProxy() {
    Dispose();
  }

  override public void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ILogTimeProxy(swigCPtr);
        }
        // A zeroed handle makes later Dispose calls skip the delete, and two disposed wrappers
        // then compare equal.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      // Stops the finalizer from running Dispose again after an explicit call.
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ILogTimeProxy)
      equal = (swigCPtr.Handle == ((ILogTimeProxy)obj).swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual uint getTime() {
    uint ret = NativeBindings.ILogTimeProxy_getTime(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
