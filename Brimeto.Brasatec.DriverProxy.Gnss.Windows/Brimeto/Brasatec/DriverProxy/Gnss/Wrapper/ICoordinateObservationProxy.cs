/*
 * Wraps a native GNSS observation that carries coordinates, stacked on IGNSSObservationProxy.
 * getCoordinates asks the native object for its coordinates and hands them back in a new
 * CoordinatesProxy. Dispose deletes the native observation only when it is owned, then releases
 * the base level's handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ICoordinateObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  internal ICoordinateObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ICoordinateObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ICoordinateObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICoordinateObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ICoordinateObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ICoordinateObservationProxy) {
      equal = (((ICoordinateObservationProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual CoordinatesProxy getCoordinates() {
    // Passing true makes the returned CoordinatesProxy responsible for deleting its native object,
    // unlike the non-owning wrappers handed out by the static converters. If a pending exception
    // is thrown, that wrapper is never returned.
    CoordinatesProxy ret = new CoordinatesProxy(NativeBindings.ICoordinateObservationProxy_getCoordinates(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
