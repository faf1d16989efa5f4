/*
 * Wraps a native log object whose single reading, getTime, is a signed int, unlike the unsigned
 * readings in the other log proxies. The constructor passes an upcast pointer to the base class
 * and keeps the original pointer for its own native calls.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILogTimeToGoProxy : ILogInfoProxy {
  private HandleRef swigCPtr;
  /// <summary>
  /// cMemoryOwn is passed on to the base class; when it is false, Dispose here will not delete the
  /// native object.
  /// </summary>
  internal ILogTimeToGoProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.SWIGILogTimeToGoProxyUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ILogTimeToGoProxy obj) {
    if (obj != null)
      return obj.swigCPtr;
    else
      return new HandleRef(null, IntPtr.Zero);
  }

  ~ILogTimeToGoProxy() {
    Dispose();
  }

  override public void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ILogTimeToGoProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    // Only another wrapper of this same type can be equal, and only if it holds the same native
    // pointer.
    if (obj is ILogTimeToGoProxy)
      equal = (swigCPtr.Handle == ((ILogTimeToGoProxy)obj).swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual int getTime() {
    int ret = NativeBindings.ILogTimeToGoProxy_getTime(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
