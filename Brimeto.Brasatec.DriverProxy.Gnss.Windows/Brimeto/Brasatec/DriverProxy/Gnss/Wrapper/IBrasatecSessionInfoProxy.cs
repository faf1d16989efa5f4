/*
 * Wraps a native session-information object. deleteSession removes a session named by an
 * ILogSessionNameProxy, and readSessionList returns the current list. Both rethrow any error the
 * native call left pending. Lifetime, equality and hashing follow the native pointer, and
 * getBrasatecSessionInfo returns a non-owning instance taken from a generic interface proxy.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
public class IBrasatecSessionInfoProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  private System.Runtime.InteropServices.HandleRef swigCPtr;

  /// <summary>
  /// The base gets the upcast pointer, and this class keeps the original one for its own calls.
  /// </summary>
  internal IBrasatecSessionInfoProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.IBrasatecSessionInfo_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IBrasatecSessionInfoProxy obj) {
    return (obj == null) ? new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecSessionInfoProxy() {
    Dispose();
  }


  /// <summary>
  /// Clears ownership before deleting, so repeated calls, including the finalizer, free the native
  /// object at most once.
  /// </summary>
  public override void Dispose() {

    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_IBrasatecSessionInfo(swigCPtr);
        }
        swigCPtr = new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public  override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBrasatecSessionInfoProxy) {
      equal = (this.swigCPtr.Handle.ToInt64() == ((IBrasatecSessionInfoProxy)obj).swigCPtr.Handle.ToInt64());
    }
    return equal;
  }


  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  public virtual void deleteSession(ILogSessionNameProxy sessionName) {
    // The name is passed through ILogSessionNameProxy.GetHandle rather than a GetCPtr accessor.
    global::App.Gnss.NativeBindings.IBrasatecSessionInfo_deleteSession(swigCPtr, ILogSessionNameProxy.GetHandle(sessionName));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual SessionListContainerProxy readSessionList() {
    // Wrapped without ownership, so disposing the container leaves its native storage in place.
    SessionListContainerProxy ret = new SessionListContainerProxy(global::App.Gnss.NativeBindings.IBrasatecSessionInfo_readSessionList(swigCPtr), false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IBrasatecSessionInfoProxy getBrasatecSessionInfo(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.getBrasatecSessionInfo(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    // A zero pointer gives null, and a found object is wrapped non-owning.
    IBrasatecSessionInfoProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecSessionInfoProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}
}
