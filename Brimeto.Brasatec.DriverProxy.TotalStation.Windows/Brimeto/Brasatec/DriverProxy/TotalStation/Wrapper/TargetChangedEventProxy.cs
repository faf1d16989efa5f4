/*
 * Wraps a native event object that carries a target, created from an ITargetProxy and read back
 * through getTarget. Identity is the native address: two wrappers are equal when they point at the
 * same native object, and the hash is derived from that address. The wrapper deletes the native
 * event in Dispose only if it created it.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;

public class TargetChangedEventProxy : global::System.IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True for wrappers made by the public constructor; Dispose deletes the native event only then,
  /// clearing the flag first.
  /// </summary>
  protected bool swigCMemOwn;

  internal TargetChangedEventProxy(System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(TargetChangedEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~TargetChangedEventProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // Guards against the finalizer and an explicit call racing; after the first call the handle is
    // zero and nothing is deleted again.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn == true) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_TargetChangedEventProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
      TargetChangedEventProxy other = obj as TargetChangedEventProxy;
      if (other == null) {
        return false;
      } else {
        // Equality is by native address, so two wrappers around one native event are equal, and
        // two disposed wrappers, both holding zero, are also equal.
        return (this.swigCPtr.Handle.ToInt64() == ((TargetChangedEventProxy)obj).swigCPtr.Handle.ToInt64());
      }
  }

  public override int GetHashCode() {
    // In the default unchecked context the 64-bit address is truncated to its low 32 bits, which
    // keeps equal addresses hashing equally.
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// A null target reaches native code as a zero pointer via GetHandle; any native failure is
  /// rethrown afterwards.
  /// </summary>
  public TargetChangedEventProxy(ITargetProxy target) : this(NativeBindings.CSharp_new_TargetChangedEventProxy(ITargetProxy.GetHandle(target)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ITargetProxy getTarget() {
    // The returned target wrapper is marked non-owning, so disposing it does not delete the native
    // target.
    ITargetProxy ret = new ITargetProxy(NativeBindings.CSharp_TargetChangedEventProxy_getTarget(swigCPtr), false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
