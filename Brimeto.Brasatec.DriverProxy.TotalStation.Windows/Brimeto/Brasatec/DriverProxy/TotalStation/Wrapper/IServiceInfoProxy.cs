/*
 * Wraps a native service-info object and offers static getters for its sub-records: runtime,
 * runtime left, next service date, service required, laser needs service, and laser low and high
 * power runtime. Each getter passes the given instance's pointer to a native accessor and wraps
 * the returned pointer in a non-owning proxy, or returns null when that pointer is zero. Any
 * exception the native side queued is rethrown after the call. Only the public constructor creates
 * an object that this wrapper owns and deletes on Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IServiceInfoProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// Set to false before the native delete so that Dispose and the finalizer delete at most once.
  /// </summary>
  protected bool swigCMemOwn;

  /// <summary>
  /// Used to wrap pointers from native code; cMemoryOwn decides whether Dispose deletes the object.
  /// </summary>
  internal IServiceInfoProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IServiceInfoProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IServiceInfoProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // Locking serialises Dispose with the finalizer; after the first call the handle is zero and
    // later calls only suppress finalization.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IServiceInfoProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    IServiceInfoProxy other = obj as IServiceInfoProxy;
    if (other == null)
      return false;
    // Two wrappers are equal when they hold the same native address, even if they are different
    // managed objects.
    return swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// A null iObj is sent to native code as a zero pointer. The result does not own its native
  /// object, so disposing it deletes nothing native.
  /// </summary>
  public static INextServiceDateInfoProxy getNextServiceDateInfo(IServiceInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IServiceInfoProxy_getNextServiceDateInfo(IServiceInfoProxy.GetCPtr(iObj));
    INextServiceDateInfoProxy ret = (cPtr == IntPtr.Zero) ? null : new INextServiceDateInfoProxy(cPtr, false);
    // The check comes after the wrapper is built; because that wrapper is non-owning, throwing
    // here leaves no native object that it would delete.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Same pattern as above: a zero result gives null, otherwise a non-owning wrapper.
  /// </summary>
  public static IRuntimeInfoProxy getRuntimeInfo(IServiceInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IServiceInfoProxy_getRuntimeInfo(IServiceInfoProxy.GetCPtr(iObj));
    IRuntimeInfoProxy ret = (cPtr == IntPtr.Zero) ? null : new IRuntimeInfoProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IRuntimeLeftInfoProxy getRuntimeLeftInfo(IServiceInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IServiceInfoProxy_getRuntimeLeftInfo(IServiceInfoProxy.GetCPtr(iObj));
    IRuntimeLeftInfoProxy ret = (cPtr == IntPtr.Zero) ? null : new IRuntimeLeftInfoProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static IServiceRequiredInfoProxy getServiceRequiredInfo(IServiceInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IServiceInfoProxy_getServiceRequiredInfo(IServiceInfoProxy.GetCPtr(iObj));
    IServiceRequiredInfoProxy ret = (cPtr == IntPtr.Zero) ? null : new IServiceRequiredInfoProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILaserNeedsServiceInfoProxy getLaserNeedsServiceInfo(IServiceInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IServiceInfoProxy_getLaserNeedsServiceInfo(IServiceInfoProxy.GetCPtr(iObj));
    ILaserNeedsServiceInfoProxy ret = (cPtr == IntPtr.Zero) ? null : new ILaserNeedsServiceInfoProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILaserLowPowerRuntimeInfoProxy getLaserLowPowerRuntimeInfo(IServiceInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IServiceInfoProxy_getLaserLowPowerRuntimeInfo(IServiceInfoProxy.GetCPtr(iObj));
    ILaserLowPowerRuntimeInfoProxy ret = (cPtr == IntPtr.Zero) ? null : new ILaserLowPowerRuntimeInfoProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ILaserHighPowerRuntimeInfoProxy getLaserHighPowerRuntimeInfo(IServiceInfoProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_IServiceInfoProxy_getLaserHighPowerRuntimeInfo(IServiceInfoProxy.GetCPtr(iObj));
    ILaserHighPowerRuntimeInfoProxy ret = (cPtr == IntPtr.Zero) ? null : new ILaserHighPowerRuntimeInfoProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Creates a native object that this wrapper owns, then rethrows any exception queued by the
  /// native constructor.
  /// </summary>
  public IServiceInfoProxy() : this(NativeBindings.CSharp_new_IServiceInfoProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
