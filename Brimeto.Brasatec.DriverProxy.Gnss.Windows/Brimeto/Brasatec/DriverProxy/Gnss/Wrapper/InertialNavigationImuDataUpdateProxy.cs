/*
 * Wraps a native update message that carries one inertial data record. It is built from an
 * InertialNavigationImuDataProxy or copied from another update, and in both cases the wrapper owns
 * the new native object and deletes it on Dispose or finalization.
 */
using System;
using System.Runtime.InteropServices;

using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
#pragma warning disable 1591

public class InertialNavigationImuDataUpdateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal InertialNavigationImuDataUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(InertialNavigationImuDataUpdateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~InertialNavigationImuDataUpdateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_InertialNavigationImuDataUpdateProxy(swigCPtr);
      }
      // Zeroed even when not owned, so a later getter call passes a zero pointer instead of a
      // stale one.
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj)
  {
    return obj is InertialNavigationImuDataUpdateProxy && ((InertialNavigationImuDataUpdateProxy)obj).swigCPtr.Handle == swigCPtr.Handle;
  }
  
  public override int GetHashCode()
  {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// A null imuData is passed to native code as a zero pointer.
  /// </summary>
  public InertialNavigationImuDataUpdateProxy(InertialNavigationImuDataProxy imuData) : this(NativeBindings.new_InertialNavigationImuDataUpdateProxy__SWIG_0(InertialNavigationImuDataProxy.GetCPtr(imuData)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public InertialNavigationImuDataUpdateProxy(InertialNavigationImuDataUpdateProxy src) : this(NativeBindings.new_InertialNavigationImuDataUpdateProxy__SWIG_1(InertialNavigationImuDataUpdateProxy.GetCPtr(src)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Each call wraps the returned pointer in a new owning wrapper, so every returned record is
  /// disposed or finalized on its own; two results are equal only when native code returned the
  /// same pointer.
  /// </summary>
  public InertialNavigationImuDataProxy getInertialNavigationImuData() {
    InertialNavigationImuDataProxy ret = new InertialNavigationImuDataProxy(NativeBindings.InertialNavigationImuDataUpdateProxy_getInertialNavigationImuData(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

#pragma warning restore 1591
}
