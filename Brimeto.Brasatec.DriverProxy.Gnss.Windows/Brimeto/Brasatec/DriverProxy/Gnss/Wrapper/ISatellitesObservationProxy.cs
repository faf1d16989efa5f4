/*
 * Wraps a native satellites observation that is also an IGNSSObservationProxy: the base gets the
 * pointer converted by ISatellitesObservationProxy_SWIGUpcast, while this class keeps the original
 * pointer for its own native calls, such as getNumberOfSatellites.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ISatellitesObservationProxy : IGNSSObservationProxy
{
  private HandleRef swigCPtr;

  /// <summary>
  /// Each object holds two handles, the converted one in the base and the original one here;
  /// GetCPtr returns the original.
  /// </summary>
  internal ISatellitesObservationProxy(IntPtr cPtr, bool cMemoryOwn)
  : base(NativeBindings.ISatellitesObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ISatellitesObservationProxy
  obj) {
    HandleRef ret;
    if (obj != null) {
      ret = obj.swigCPtr;
    }
    else {
      ret = new HandleRef(null, IntPtr.Zero);
    }
    return ret;
  }

  ~ISatellitesObservationProxy() {
    Dispose();
  }

  /// <summary>
  /// swigCMemOwn is not declared here, so it is the inherited flag; clearing it before base.Dispose
  /// means the flag is already false when the base runs.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ISatellitesObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool ret;
    ISatellitesObservationProxy v = obj as
    ISatellitesObservationProxy;
    if (v != null && ((ISatellitesObservationProxy)obj).swigCPtr.Handle.ToInt64() ==
    swigCPtr.Handle.ToInt64()) {
      ret = true;
    }
    else {
      ret = false;
    }
    return ret;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual int getNumberOfSatellites() {
    int ret = NativeBindings.ISatellitesObservationProxy_getNumberOfSatellites(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}
}
