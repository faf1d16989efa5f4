/*
 * Wraps a native GNSS observation that carries two magnetic disturbance readings, direction and
 * strength. Each is returned as a double from its own NativeBindings call. Both getters pass the
 * stored pointer and rethrow any exception the native side left pending before they return. The
 * base class gets an upcast pointer, and Dispose deletes the native object only when this wrapper
 * owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IMagneticDisturbanceObservationProxy : IGNSSObservationProxy {
  private HandleRef swigCPtr;
  internal IMagneticDisturbanceObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.SWIGIMagneticDisturbanceObservationProxyUpcast(cPtr), cMemoryOwn) {
    // The unconverted pointer is kept here because the getters use it rather than the base-type
    // pointer.
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IMagneticDisturbanceObservationProxy obj) {
    if (obj != null)
      return obj.swigCPtr;
    else
      return new HandleRef(null, IntPtr.Zero);
  }

  ~IMagneticDisturbanceObservationProxy() {
    Dispose();
  }

  override public void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IMagneticDisturbanceObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IMagneticDisturbanceObservationProxy)
      equal = (swigCPtr.Handle == ((IMagneticDisturbanceObservationProxy)obj).swigCPtr.Handle);
    return equal;
  }

  /// <summary>
  /// Casting to int keeps the low 32 bits in the default unchecked context; for example, a handle
  /// of 0x1_0000_0020 hashes to 0x20.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getMagneticDirectionDisturbance() {
    double ret = NativeBindings.IMagneticDisturbanceObservationProxy_getMagneticDirectionDisturbance(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getMagneticStrengthDisturbance() {
    double ret = NativeBindings.IMagneticDisturbanceObservationProxy_getMagneticStrengthDisturbance(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
