/*
 * Wraps a native event object that carries one measurement state, created from a
 * MeasurementStateProxy value and read back through getMeasurementState. The finalizer and Dispose
 * share one locked release path that deletes the native object only if owned, and equality and
 * hashing rely on the native pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class MeasurementStateChangedEventProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal MeasurementStateChangedEventProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Null maps to a zero handle so callers can pass a missing event to native code.
  /// </summary>
  internal static HandleRef GetEventHandle(MeasurementStateChangedEventProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~MeasurementStateChangedEventProxy() {
    Dispose();
  }

  /// <summary>
  /// Clearing ownership and zeroing the handle make repeated calls, including the finalizer's, do
  /// nothing.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_MeasurementStateChangedEventProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality means the same native pointer, not the same measurement state; two disposed wrappers
  /// compare equal.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is MeasurementStateChangedEventProxy) {
      MeasurementStateChangedEventProxy p = (MeasurementStateChangedEventProxy)obj;
      equal = (p.swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The enum is passed to native code as its int value.
  /// </summary>
  public MeasurementStateChangedEventProxy(MeasurementStateProxy measurementstate) : this(NativeBindings.CSharp_new_MeasurementStateChangedEventProxy((int)measurementstate), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// The returned int is cast to MeasurementStateProxy without checking that it names a defined
  /// member.
  /// </summary>
  public MeasurementStateProxy getMeasurementState() {
    int ret = NativeBindings.CSharp_MeasurementStateChangedEventProxy_getMeasurementState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (MeasurementStateProxy)ret;
  }
}
}
