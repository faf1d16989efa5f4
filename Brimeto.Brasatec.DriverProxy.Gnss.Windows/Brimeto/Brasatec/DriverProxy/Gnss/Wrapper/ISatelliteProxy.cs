/*
 * Wraps a native satellite record behind a handle and forwards each reading (angles, flags,
 * number, type, signal-to-noise values) to the matching NativeBindings call. Each getter makes its
 * native call first and then checks NativeBindings.PendingException, so an error raised on the
 * native side surfaces as a thrown .NET exception and the fetched value is discarded. Whether
 * Dispose deletes the native object depends on the ownership flag given at construction: clone
 * produces an owning wrapper, while wrappers built by ISatelliteVector.getitem do not own their
 * element.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ISatelliteProxy : IDisposable {
  /// <summary>
  /// The HandleRef names this object as its wrapper, which keeps the proxy reachable while a native
  /// call that receives it is running; it is reset to a zero handle once disposed.
  /// </summary>
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object; it is cleared before the delete so a
  /// second Dispose, including the one from the finalizer, cannot delete twice.
  /// </summary>
  protected bool swigCMemOwn;

  internal ISatelliteProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy maps to a zero handle, so callers can pass null through to native code as a null
  /// pointer.
  /// </summary>
  internal static HandleRef GetCPtr(ISatelliteProxy obj) {
    HandleRef ret;
    if (obj != null) {
      ret = obj.swigCPtr;
    }
    else {
      ret = new HandleRef(null, IntPtr.Zero);
    }
    return ret;
  }

  ~ISatelliteProxy() {
    Dispose();
  }

  /// <summary>
  /// Called both explicitly and from the finalizer; the zero-handle check makes repeat calls do
  /// nothing but suppress finalization, and a non-owning wrapper only drops its pointer without
  /// deleting.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ISatelliteProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Identity is the native address alone: two wrappers over the same native object compare equal
  /// even if only one owns it, and a non-ISatelliteProxy argument gives false.
  /// </summary>
  public override bool Equals(object obj) {
    bool ret;
    ISatelliteProxy v = obj as ISatelliteProxy;
    if (v != null && ((ISatelliteProxy)obj).swigCPtr.Handle.ToInt64() ==
    swigCPtr.Handle.ToInt64()) {
      ret = true;
    }
    else {
      ret = false;
    }
    return ret;
  }

  /// <summary>
  /// In a 64-bit process the cast keeps only the low 32 bits of the address, so 0x1_0000_0010
  /// hashes to 0x10; equal wrappers still get equal hashes.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getAzimuth() {
    double ret = NativeBindings.ISatelliteProxy_getAzimuth(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getElevation() {
    double ret = NativeBindings.ISatelliteProxy_getElevation(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool getEnabled() {
    bool ret = NativeBindings.ISatelliteProxy_getEnabled(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getNumber() {
    int ret = NativeBindings.ISatelliteProxy_getNumber(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The native int is cast straight to the enum, so a value with no named SatelliteTypeProxy
  /// member comes through as that raw number instead of failing.
  /// </summary>
  public virtual SatelliteTypeProxy getSatelliteType() {
    int ret = NativeBindings.ISatelliteProxy_getSatelliteType(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return (SatelliteTypeProxy)ret;
  }

  public virtual bool getUsed() {
    bool ret = NativeBindings.ISatelliteProxy_getUsed(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSNR1() {
    double ret = NativeBindings.ISatelliteProxy_getSNR1(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSNR2() {
    double ret = NativeBindings.ISatelliteProxy_getSNR2(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual char getSatelliteTypeChar() {
    char ret = NativeBindings.ISatelliteProxy_getSatelliteTypeChar(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSNR2C() {
    double ret = NativeBindings.ISatelliteProxy_getSNR2C(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSNR5() {
    double ret = NativeBindings.ISatelliteProxy_getSNR5(swigCPtr);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The returned wrapper owns the native copy, so disposing or finalizing it deletes that copy
  /// while this object's native record is left alone.
  /// </summary>
  public virtual ISatelliteProxy clone() {
    ISatelliteProxy ret = new ISatelliteProxy(NativeBindings.ISatelliteProxy_clone(swigCPtr),
    true);

    if (NativeBindings.PendingException.HasPendingException) throw
    NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}
}
