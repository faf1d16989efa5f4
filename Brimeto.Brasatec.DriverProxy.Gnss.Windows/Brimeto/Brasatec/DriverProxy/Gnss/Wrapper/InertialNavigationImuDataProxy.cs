/*
 * Wraps a native record of seven inertial values: yaw, pitch, roll, tilt along X and Y, total tilt
 * and tilt distance. The public constructors create a native object that the wrapper owns, either
 * empty, from the seven values, or copied from another wrapper. The internal constructor wraps an
 * existing pointer with the ownership the caller chooses. Each getter reads one value through
 * NativeBindings and then rethrows any exception the native side recorded. Dispose deletes an
 * owned native object once and zeroes the pointer; equality and hash follow the native pointer.
 */
using System;
using System.Runtime.InteropServices;

using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
#pragma warning disable 1591

public class InertialNavigationImuDataProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True only for objects this wrapper must delete; cleared before the delete so repeated Dispose
  /// calls never delete twice.
  /// </summary>
  protected bool swigCMemOwn;

  /// <summary>
  /// Used where a pointer comes back from native code; passing false leaves deletion to another
  /// owner.
  /// </summary>
  internal InertialNavigationImuDataProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(InertialNavigationImuDataProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~InertialNavigationImuDataProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_InertialNavigationImuDataProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj)
  {
    return obj is InertialNavigationImuDataProxy && ((InertialNavigationImuDataProxy)obj).swigCPtr.Handle == swigCPtr.Handle;
  }
  
  public override int GetHashCode()
  {
    // Truncates the pointer to 32 bits; equal pointers still give equal hashes, as Equals needs.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public InertialNavigationImuDataProxy() : this(NativeBindings.new_InertialNavigationImuDataProxy__SWIG_0(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public InertialNavigationImuDataProxy(double yaw, double pitch, double roll, double tiltX, double tiltY, double tilt, double tiltDistance) : this(NativeBindings.new_InertialNavigationImuDataProxy__SWIG_1(yaw, pitch, roll, tiltX, tiltY, tilt, tiltDistance), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Asks native code to copy src; a null src is passed as a zero pointer.
  /// </summary>
  public InertialNavigationImuDataProxy(InertialNavigationImuDataProxy src) : this(NativeBindings.new_InertialNavigationImuDataProxy__SWIG_2(InertialNavigationImuDataProxy.GetCPtr(src)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Every getter follows the same order of native read, pending-exception check, then return, so a
  /// native failure surfaces as a managed exception instead of a returned value.
  /// </summary>
  public double GetYaw() {
    double ret = NativeBindings.InertialNavigationImuDataProxy_GetYaw(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public double GetPitch() {
    double ret = NativeBindings.InertialNavigationImuDataProxy_GetPitch(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public double GetRoll() {
    double ret = NativeBindings.InertialNavigationImuDataProxy_GetRoll(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public double GetTiltX() {
    double ret = NativeBindings.InertialNavigationImuDataProxy_GetTiltX(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public double GetTiltY() {
    double ret = NativeBindings.InertialNavigationImuDataProxy_GetTiltY(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public double GetTilt() {
    double ret = NativeBindings.InertialNavigationImuDataProxy_GetTilt(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public double GetTiltDistance() {
    double ret = NativeBindings.InertialNavigationImuDataProxy_GetTiltDistance(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

#pragma warning restore 1591
}
