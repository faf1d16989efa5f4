/*
 * Exposes a native GPS time observation to managed code. It reads the GPS time as a double and the
 * GPS-UTC offset as an int, each through one native call that rethrows any pending native error.
 * Disposal, equality and hashing follow the same raw-pointer pattern as the other observation
 * proxies in this namespace.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IGPSTimeObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;

  internal IGPSTimeObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IGPSTimeObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(IGPSTimeObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IGPSTimeObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IGPSTimeObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if ((!(obj == null)) && (obj is IGPSTimeObservationProxy)) {
          equal = (((IGPSTimeObservationProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
          }
      return equal;
  } // Equals

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  } // GetHashCode


  public virtual double getGPSTime() {
    double ret = NativeBindings.IGPSTimeObservationProxy_getGPSTime(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getGPSUTCOffset() {
    int ret = NativeBindings.IGPSTimeObservationProxy_getGPSUTCOffset(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
