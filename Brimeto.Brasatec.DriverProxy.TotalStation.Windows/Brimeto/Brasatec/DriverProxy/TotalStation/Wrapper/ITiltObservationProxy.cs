/*
 * Wraps a native tilt observation, adding trunnion and sighting readings and a tilt state to the
 * observation wrapper it extends. Each getter calls the native side, rethrows any exception the
 * native call left pending, then returns the value.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class ITiltObservationProxy : ITSObservationProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base wrapper gets the pointer upcast to its own native type, while this class keeps the
  /// original pointer for the tilt calls.
  /// </summary>
  internal ITiltObservationProxy(nint cPtr, bool cMemoryOwn) : base(NativeBindings.ITiltObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(ITiltObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~ITiltObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ITiltObservationProxy(swigCPtr);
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
    var other = obj as ITiltObservationProxy;

    if( other == null )
    {
        return false;
    }

    return (swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
      // Only the low 32 bits of the address are kept, so 0x1_0000_0010 hashes to 16. Wrappers that
      // are equal still share a hash.
      return (int) swigCPtr.Handle.ToInt64();
  }

  public virtual double getTrunnion() {
    double ret = NativeBindings.ITiltObservationProxy_getTrunnion(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSighting() {
    double ret = NativeBindings.ITiltObservationProxy_getSighting(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TiltStateProxy getState() {
    int ret = NativeBindings.ITiltObservationProxy_getState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    // The native integer is cast straight to the enum, so a value with no named member still comes
    // through as that number.
    return (TiltStateProxy)ret;
  }

}

}
