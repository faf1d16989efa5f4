/*
 * Wraps a native memory-availability record, stacked on ILogInfoProxy, and exposes its byte count
 * through getBytes. Dispose releases this level's handle, deleting the native object first when
 * owned. It then passes to the base level, which finds ownership already cleared and only drops
 * its own handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IAvailableMemoryProxy : ILogInfoProxy {
  private HandleRef swigCPtr;

  internal IAvailableMemoryProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IAvailableMemoryProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IAvailableMemoryProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IAvailableMemoryProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IAvailableMemoryProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IAvailableMemoryProxy) {
      equal = (((IAvailableMemoryProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The count comes back as a 64-bit long, so byte counts beyond int range are returned without
  /// narrowing.
  /// </summary>
  public virtual long getBytes() {
    long ret = NativeBindings.IAvailableMemoryProxy_getBytes(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
