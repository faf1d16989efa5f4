/*
 * Wraps a native positioning settings object that collects positioning parameters. When built by
 * the public constructor it owns its native memory, and Dispose frees that memory once. After each
 * native call it rethrows any error recorded in PendingException. Equality and hashing follow the
 * native pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class PositioningSettingsProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal PositioningSettingsProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(PositioningSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~PositioningSettingsProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_PositioningSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    PositioningSettingsProxy otherSetting = obj as PositioningSettingsProxy;
    if (otherSetting == null) {
      return false;
    }
    // Two wrappers are equal when they hold the same native pointer. After Dispose the handle is
    // zero, so any two disposed wrappers compare equal.
    return otherSetting.swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // This matches Equals: the same pointer gives the same hash, and a disposed wrapper hashes to
    // 0.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public PositioningSettingsProxy() : this(NativeBindings.new_PositioningSettingsProxy(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public IPositioningParameterVector getParameters() {
    // Passing false means the returned vector does not own the native storage, so disposing it
    // frees nothing.
    IPositioningParameterVector ret = new IPositioningParameterVector(NativeBindings.PositioningSettingsProxy_getParameters(swigCPtr), false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void add(IPositioningParameterProxy positioningParameter) {
    NativeBindings.PositioningSettingsProxy_add(swigCPtr, IPositioningParameterProxy.GetHandleRef(positioningParameter));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
