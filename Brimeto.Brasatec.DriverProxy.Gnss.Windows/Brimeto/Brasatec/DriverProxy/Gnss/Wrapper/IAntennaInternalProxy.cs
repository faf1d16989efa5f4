/*
 * Wraps a native antenna that also exposes an internal interface, stacked on IAntennaProxy so each
 * level holds its own handle to the same native object. Callers get one through
 * getAntennaInternal, which converts an existing IAntennaProxy on the native side and returns a
 * non-owning wrapper, or null when the conversion yields no pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IAntennaInternalProxy : IAntennaProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The upcast call turns this level's pointer into the base-level pointer that the base
  /// constructor stores; the two addresses may differ, so swigCPtr keeps the original for calls
  /// made at this level.
  /// </summary>
  internal IAntennaInternalProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IAntennaInternalProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IAntennaInternalProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IAntennaInternalProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IAntennaInternalProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IAntennaInternalProxy) {
      equal = (((IAntennaInternalProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public static IAntennaInternalProxy getAntennaInternal(IAntennaProxy iObj) {
    IntPtr cPtr = NativeBindings.IAntennaInternalProxy_getAntennaInternal(IAntennaProxy.GetHandleRef(iObj));
    IAntennaInternalProxy ret = (cPtr == IntPtr.Zero) ? null : new IAntennaInternalProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
