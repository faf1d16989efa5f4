/*
 * Wraps a native RTK initialization interface so managed code can call its reset operation and
 * release the native object. An instance comes from the static lookup, which asks native code for
 * this interface on an existing base interface proxy. Each forwarded call then rethrows any
 * exception native code left pending.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IBrasatecRTKInitializationProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base class receives the pointer converted by the upcast entry point, while this class
  /// keeps the pointer as passed in, so the two layers may hold different addresses for one native
  /// object.
  /// </summary>
  internal IBrasatecRTKInitializationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IBrasatecRTKInitializationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef ToHandleRef(IBrasatecRTKInitializationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecRTKInitializationProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes the native object only when this proxy owns it, then zeroes the handle so a second
  /// Dispose or the finalizer skips the delete.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IBrasatecRTKInitializationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBrasatecRTKInitializationProxy)
      equal = (((IBrasatecRTKInitializationProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void reset() {
    NativeBindings.IBrasatecRTKInitializationProxy_reset(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// A zero pointer from native code gives null; otherwise the proxy is non-owning, so disposing it
  /// never deletes the native object.
  /// </summary>
  public static IBrasatecRTKInitializationProxy getBrasatecRTKInitialization(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = NativeBindings.IBrasatecRTKInitialization_getBrasatecRTKInitialization(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecRTKInitializationProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecRTKInitializationProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
