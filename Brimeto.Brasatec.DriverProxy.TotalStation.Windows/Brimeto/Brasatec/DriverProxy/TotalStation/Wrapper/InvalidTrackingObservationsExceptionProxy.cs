/*
 * Wraps a native exception object that reports why tracking observations were rejected, through
 * four flags plus a message and error code held by the base BrasatecExceptionProxy. Both public
 * constructors create a native object that this wrapper owns, one from individual values and one
 * by native copy. Each flag getter queries native on every call and rethrows any pending native
 * exception. Dispose deletes this level's native object when owned and then disposes the base.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
  using System;
  using System.Runtime.InteropServices;
  using TotalStationCalibration;

public class InvalidTrackingObservationsExceptionProxy : global::Brimeto.Brasatec.DriverProxy.Common.Wrapper.BrasatecExceptionProxy {
  /// <summary>
  /// Original pointer for this class's own native calls; the base holds the upcast one.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// The base is built from the upcast pointer with the same ownership flag, so both levels agree
  /// on who deletes.
  /// </summary>
  internal InvalidTrackingObservationsExceptionProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_InvalidTrackingObservationsExceptionProxy_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(InvalidTrackingObservationsExceptionProxy obj) {
    // A null wrapper becomes a zero handle.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~InvalidTrackingObservationsExceptionProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // The flag is cleared before deletion and the handle zeroed after, so repeated calls,
      // including the finalizer's, delete nothing twice.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_InvalidTrackingObservationsExceptionProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      // Called after this level is released, so the base handle goes last.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is InvalidTrackingObservationsExceptionProxy) {
      // Equality means both wrappers point at the same native address.
      equal = (((InvalidTrackingObservationsExceptionProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    // The 64-bit address is truncated to int; equal addresses still hash equally.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// msg and errorCode are passed to native along with the four flags; the resulting object is
  /// owned by this wrapper.
  /// </summary>
  public InvalidTrackingObservationsExceptionProxy(bool isTiltOutOfRange, bool isWrongTargetDistance, bool isTargetLostOnMeasurement, bool multipleReflectiveObjectsDetected, string msg, int errorCode) : this(NativeBindings.CSharp_new_InvalidTrackingObservationsExceptionProxy__SWIG_0(isTiltOutOfRange, isWrongTargetDistance, isTargetLostOnMeasurement, multipleReflectiveObjectsDetected, msg, errorCode), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public bool isTiltOutOfRange() {
    // Read from native on every call rather than cached here.
    bool ret = NativeBindings.CSharp_InvalidTrackingObservationsExceptionProxy_isTiltOutOfRange(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public bool isWrongTargetDistance() {
    bool ret = NativeBindings.CSharp_InvalidTrackingObservationsExceptionProxy_isWrongTargetDistance(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public bool isTargetLostOnMeasurement() {
    bool ret = NativeBindings.CSharp_InvalidTrackingObservationsExceptionProxy_isTargetLostOnMeasurement(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public bool multipleReflectiveObjectsDetected() {
    bool ret = NativeBindings.CSharp_InvalidTrackingObservationsExceptionProxy_multipleReflectiveObjectsDetected(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// Builds a separate owned native copy, so disposing either wrapper leaves the other usable.
  /// </summary>
  public InvalidTrackingObservationsExceptionProxy(InvalidTrackingObservationsExceptionProxy copyMe) : this(NativeBindings.CSharp_new_InvalidTrackingObservationsExceptionProxy__SWIG_1(InvalidTrackingObservationsExceptionProxy.getCPtr(copyMe)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}
}
