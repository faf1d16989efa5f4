/*
 * Wraps a native tilt offset, one kind of instrument error, exposing its trunnion and sighting
 * values. It keeps its own typed native pointer beside the upcast one given to the base wrapper.
 * On Dispose it deletes an owned native object before calling the base Dispose. getTiltOffset
 * turns a general instrument-error wrapper into this typed view.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class ITiltOffsetProxy : global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy {
  private HandleRef swigCPtr;

  internal ITiltOffsetProxy(nint cPtr, bool cMemoryOwn) : base(NativeBindings.ITiltOffsetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(ITiltOffsetProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITiltOffsetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // Only reached for an owning wrapper. The ownership flag it shares with the base wrapper
          // is cleared first.
          NativeBindings.delete_ITiltOffsetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    if ((object)this == obj)
    {
      return true;
    }
    var other = obj as ITiltOffsetProxy;

    if( other == null )
    {
        return false;
    }

    return (swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
      return (int) swigCPtr.Handle.ToInt64();
  }

  public virtual double getTrunnion() {
    double ret = NativeBindings.ITiltOffsetProxy_getTrunnion(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSighting() {
    double ret = NativeBindings.ITiltOffsetProxy_getSighting(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ITiltOffsetProxy getTiltOffset(global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy iObj) {
    nint cPtr = NativeBindings.ITiltOffsetProxy_getTiltOffset(global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.IInstrumentErrorProxy.getCPtr(iObj));
    // A zero pointer yields null. Otherwise the result does not own the native object, so
    // disposing it deletes nothing. Two calls returning the same address give wrappers that are
    // equal under Equals.
    ITiltOffsetProxy ret = (cPtr == global::System.IntPtr.Zero) ? null : new ITiltOffsetProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
