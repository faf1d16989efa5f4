/*
 * Wraps a native calibration requirement that reports a minimum and maximum slope distance, built
 * on the common requirement wrapper. The constructor gives the base an upcast pointer while this
 * class keeps its own pointer for its own native calls. Each getter calls into NativeBindings and
 * rethrows any exception queued during the call. The static converter turns a common requirement
 * into this type and returns null when native code gives back a zero pointer.
 */
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;

public class ICalibrationRequirementSlopeDistanceProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationRequirementProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base wrapper stores the upcast address, while this class keeps the original address for
  /// the slope-distance calls.
  /// </summary>
  internal ICalibrationRequirementSlopeDistanceProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_ICalibrationRequirementSlopeDistanceProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ICalibrationRequirementSlopeDistanceProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICalibrationRequirementSlopeDistanceProxy() {
     Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // The ownership flag is inherited from the base class and is cleared before the native
        // delete.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_ICalibrationRequirementSlopeDistanceProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      // Runs after this class has zeroed its own pointer.
      base.Dispose();
    }
  }

    public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ICalibrationRequirementSlopeDistanceProxy)
      equal = (((ICalibrationRequirementSlopeDistanceProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual double getSlopeDistanceMin() {
    double ret = NativeBindings.CSharp_ICalibrationRequirementSlopeDistanceProxy_getSlopeDistanceMin(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getSlopeDistanceMax() {
    double ret = NativeBindings.CSharp_ICalibrationRequirementSlopeDistanceProxy_getSlopeDistanceMax(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public static ICalibrationRequirementSlopeDistanceProxy getCalibrationRequirementSlopeDistance(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationRequirementProxy iObj) {
    IntPtr cPtr = NativeBindings.CSharp_ICalibrationRequirementSlopeDistanceProxy_getCalibrationRequirementSlopeDistance(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ICalibrationRequirementProxy.getCPtr(iObj));
    // The returned wrapper does not own the native object, so disposing it never deletes anything.
    ICalibrationRequirementSlopeDistanceProxy ret = (cPtr == IntPtr.Zero) ? null : new ICalibrationRequirementSlopeDistanceProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}
}
