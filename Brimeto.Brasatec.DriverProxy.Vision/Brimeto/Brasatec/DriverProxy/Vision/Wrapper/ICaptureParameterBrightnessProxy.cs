/*
 * Wraps a native brightness capture parameter in a managed object that holds its pointer and, when
 * it owns that object, deletes it on Dispose or finalization. Each accessor calls into
 * NativeMethods with the stored handle. It then checks NativeMethods.ErrorState and throws any
 * pending native error, so failures reach callers as exceptions rather than return values.
 */
namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper {

using System;
using System.Runtime.InteropServices;
using CameraFeatures;

public class ICaptureParameterBrightnessProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True when this wrapper must delete the native object; Dispose clears it before deleting, so a
  /// second Dispose does not delete again.
  /// </summary>
  protected bool swigCMemOwn;

  public ICaptureParameterBrightnessProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// Static, so a null wrapper still yields a zero handle that can be passed to native code.
  /// </summary>
  public static HandleRef getCPtr(ICaptureParameterBrightnessProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ICaptureParameterBrightnessProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock keeps the check, delete and clear steps together between an explicit Dispose and
    // the finalizer; once the handle is zero, later calls skip deletion.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeMethods.delete_ICaptureParameterBrightnessProxy(swigCPtr);
        }
        this.swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
    GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Equality is identity of the native pointer, so two separate managed wrappers around the same
  /// native object compare equal.
  /// </summary>
  public override bool Equals(object obj) {
      bool equal = false;
      if (obj is ICaptureParameterBrightnessProxy)
        equal = (((ICaptureParameterBrightnessProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
      return equal;
  }

  public override int GetHashCode() {
    // The hash comes from the same handle Equals compares, so equal wrappers hash alike; the
    // 64-bit value is narrowed to int.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual int getMinBrightness() {
    int ret = NativeMethods.ICaptureParameterBrightnessProxy_getMinBrightness(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual int getMaxBrightness() {
    int ret = NativeMethods.ICaptureParameterBrightnessProxy_getMaxBrightness(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  public virtual int getBrightness() {
    int ret = NativeMethods.ICaptureParameterBrightnessProxy_getBrightness(swigCPtr);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
    return ret;
  }

  /// <summary>
  /// No range check happens in managed code; the only failure signal is the exception raised from
  /// ErrorState after the call.
  /// </summary>
  public virtual void setBrightness(int brightness) {
    NativeMethods.ICaptureParameterBrightnessProxy_setBrightness(swigCPtr, brightness);
    if (NativeMethods.ErrorState.Pending) throw NativeMethods.ErrorState.Retrieve();
  }

}

}
