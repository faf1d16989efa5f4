/*
 * Wraps a native antenna-height configuration made of a height value and a measurement method.
 * Getters and setters read and write the native object directly, and a native error pending after
 * any call is rethrown as a managed exception. The public constructor creates and owns the native
 * object, which Dispose or the finalizer deletes once.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class AntennaHeightConfigurationProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// When this is false, Dispose only clears the handle and leaves the native object alone.
  /// </summary>
  protected bool swigCMemOwn;

  internal AntennaHeightConfigurationProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(AntennaHeightConfigurationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~AntennaHeightConfigurationProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        // Ownership is dropped before the native delete, so repeated Dispose calls or the
        // finalizer running afterwards delete at most once.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_AntennaHeightConfiguration(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
      bool result = false;
      var antennaData = obj as AntennaHeightConfigurationProxy;
      if (antennaData != null) {
          // Equality is based on the native pointer, not on height or method. Two separate
          // configurations with identical values are unequal, and two disposed wrappers are equal
          // because both handles are zero.
          result = swigCPtr.Handle.ToInt64() == ((AntennaHeightConfigurationProxy)obj).swigCPtr.Handle.ToInt64();
      }
      return result;
  }

  public override int GetHashCode() {
      // Derived from the same address that Equals uses, so objects that are equal also hash alike.
      return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The measurement method crosses to native code as its int value. The constructed wrapper owns
  /// the new native object.
  /// </summary>
  public AntennaHeightConfigurationProxy(double antennaHeight, MeasurementMethodProxy measurementMethod) : this(NativeBindings.new_AntennaHeightConfiguration(antennaHeight, (int)measurementMethod), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public double getAntennaHeight() {
    double ret = NativeBindings.AntennaHeightConfiguration_getAntennaHeight(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void setAntennaHeight(double antennaHeight) {
    NativeBindings.AntennaHeightConfiguration_setAntennaHeight(swigCPtr, antennaHeight);
    // The value changes in the shared native object, so every wrapper around this pointer sees the
    // new height.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public MeasurementMethodProxy getMeasurementMethod() {
    // The native int is cast back to the enum, and that cast does not check whether the value
    // matches a named member.
    MeasurementMethodProxy ret = (MeasurementMethodProxy)NativeBindings.AntennaHeightConfiguration_getMeasurementMethod(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void setMeasurementMethod(MeasurementMethodProxy measurementMethod) {
    NativeBindings.AntennaHeightConfiguration_setMeasurementMethod(swigCPtr, (int)measurementMethod);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
