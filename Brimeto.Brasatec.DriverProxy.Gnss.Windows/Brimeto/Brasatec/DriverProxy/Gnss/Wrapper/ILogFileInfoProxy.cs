/*
 * Wraps a native log file info record and returns its receiver file details as a new managed
 * wrapper. Pointer handling, equality by native address and the dispose chain match the other
 * ILogInfoProxy subclasses.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ILogFileInfoProxy : ILogInfoProxy {
  private HandleRef swigCPtr;

  internal ILogFileInfoProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogFileInfoProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }
  
  internal static HandleRef GetCPtr(ILogFileInfoProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogFileInfoProxy() {
    Dispose();
  
  }

  public override void Dispose() {
      lock(this) {
        if(swigCPtr.Handle != IntPtr.Zero) {
          if (swigCMemOwn) {
            swigCMemOwn = false;
            NativeBindings.delete_ILogFileInfoProxy(swigCPtr);
          }
          swigCPtr = new HandleRef(null, IntPtr.Zero);
        }
        GC.SuppressFinalize(this);
        base.Dispose();
      }
  }

  public override bool Equals(object obj) {
    ILogFileInfoProxy swig_el = obj as ILogFileInfoProxy;
    return (swig_el != null) ? (swigCPtr.Handle.ToInt64() == swig_el.swigCPtr.Handle.ToInt64()) : false;
  }
  
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  
  public virtual ReceiverFileInfoProxy getReceiverFileInfo() {
    // Unlike the non-owning getters on the sibling proxies, this passes true, so the returned
    // ReceiverFileInfoProxy owns its native object and deletes it when disposed or finalized; each
    // call produces a separately owned wrapper.
    ReceiverFileInfoProxy ret = new ReceiverFileInfoProxy(NativeBindings.ILogFileInfoProxy_getReceiverFileInfo(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
