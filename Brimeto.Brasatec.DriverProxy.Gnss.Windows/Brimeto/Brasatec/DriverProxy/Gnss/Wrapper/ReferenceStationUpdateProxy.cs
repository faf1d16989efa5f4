/*
 * Wraps a native update object built from one ReferenceStationProxy and returns that station
 * through getReferenceStation. The constructor passes only the station's native handle and owns
 * the new native object. Dispose or the finalizer deletes it at most once, and every native call
 * is followed by a check that rethrows any pending native exception.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ReferenceStationUpdateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal ReferenceStationUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ReferenceStationUpdateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ReferenceStationUpdateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ReferenceStationUpdateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ReferenceStationUpdateProxy)
      equal = (((ReferenceStationUpdateProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public ReferenceStationUpdateProxy(ReferenceStationProxy referenceStation) : this(NativeBindings.new_ReferenceStationUpdateProxy(ReferenceStationProxy.GetCPtr(referenceStation)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ReferenceStationProxy getReferenceStation() {
    // Each call wraps the returned pointer in a new owning ReferenceStationProxy, so disposing
    // that wrapper frees the native object it received, not this update's own object.
    ReferenceStationProxy ret = new ReferenceStationProxy(NativeBindings.ReferenceStationUpdateProxy_getReferenceStation(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
